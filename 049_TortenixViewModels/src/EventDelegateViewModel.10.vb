' Exposes fields of the pupil linked to this event delegate as read-only view-model properties.
' Each field has a value property plus _Label and _Visible companions, and some also have a
' _Formatted companion. Every value getter reads from the PupilID_PupilLK lookup object, returns a
' fixed sample in design mode, and falls back to Nothing, 0 or False when no pupil is loaded. The
' label, formatted and visibility getters first let the user-code hooks UserGetLabelDsc,
' UserGetFormattedValue and UserCodeCheckVisibility decide, and apply built-in defaults only when
' a hook declines. Nothing is cached, so every read recomputes from the current lookup object and
' view mode.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.ViewModels


Partial Public Class EventDelegateViewModel
  Inherits PupilActivityViewModel

  ''' <summary>
  ''' Every _Visible property in this class follows this pattern. A Hide or Show answer from
  ''' UserCodeCheckVisibility wins outright. Any value outside the three listed members hides the
  ''' field. Only UseDefault falls through to the built-in rule below.
  ''' </summary>
  Public Overloads ReadOnly Property PupilID_Disability8_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_Disability8")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' Under the default rule, View mode hides a field that has nothing to show. Here that
          ' means a Disability8 with HasValue False. Any other view mode skips this test, so the
          ' field stays visible there.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not PupilID_Disability8.HasValue Then Return False
            Return True
          End If
          ' This is reached only when the view mode is not View, so the field is shown whether or
          ' not it holds a value.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' VSEditor tags the property with the tblPupil table and the SchoolYearOffset column. The getter
  ''' itself only reads from the lookup object and writes nothing.
  ''' </summary>
  <VSEditor("tblPupil", "SchoolYearOffset")>
  Public Overloads ReadOnly Property PupilID_SchoolYearOffset As Integer
    Get
      ' In design mode a fixed sample is returned, so a design surface can render the field
      ' without a loaded pupil. The runtime reads that follow are skipped entirely.
      If Bootstrapper.isDesignMode Then Return 1
      ' With no pupil loaded the offset reads as 0. The visibility rule below cannot tell this
      ' apart from a stored zero.
      If PupilID_PupilLK Is Nothing Then Return 0
      Return PupilID_PupilLK.SchoolYearOffset
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_SchoolYearOffset_Label As String
    Get
      Dim c As String = ""
      ' The user-code hook gets first say over the caption, and on success whatever it leaves in c
      ' is returned. When it returns False, the text key and fallback caption are passed to
      ' EnsembleViewModel.GetTextString instead. Every _Label property in this class uses the same
      ' two-step lookup.
      If Not UserGetLabelDsc("PupilID_SchoolYearOffset", c) Then c = EnsembleViewModel.GetTextString("SchoolYearOffset", "School Year Offset")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Zero counts as empty here, so in View mode an offset of 0 is hidden whether it was
            ' stored or came from a missing pupil. An offset of 1 or -1 is shown.
            If PupilID_SchoolYearOffset = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 1 matches the single-letter codes that PupilID_BeenInCare_Formatted turns into text.
  ''' The design-time sample "N" is one of those codes, so a designer sees "No".
  ''' </summary>
  <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
  Public Overloads ReadOnly Property PupilID_BeenInCare As String
    Get
      If Bootstrapper.isDesignMode Then Return "N"
      ' When no pupil is loaded, string fields return Nothing rather than an empty string. Checks
      ' written as = "" still treat this as empty, because VB string equality treats Nothing and
      ' "" as equal.
      If PupilID_PupilLK Is Nothing Then Return Nothing
      Return PupilID_PupilLK.BeenInCare
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_BeenInCare_Formatted As String
    Get
      Dim c As String = ""
      ' If a custom formatter claims the field, its text is used as is. Only when it returns False
      ' is the stored code translated below.
      If Not UserGetFormattedValue("PupilID_BeenInCare", c) Then
        If PupilID_BeenInCare Is Nothing Then
          c = ""
        Else
          ' Known codes map to display text; for example, "Y" gives "Yes". Any other code,
          ' including an empty string, produces an empty display rather than the raw code.
          Select Case PupilID_BeenInCare
            Case "N"
              c = "No"
            Case "P"
              c = "Prefer no to say"
            Case "Y"
              c = "Yes"
            Case Else
              c = ""
          End Select
        End If
      End If
      ' c starts as an empty string and every branch assigns a string, so this property never
      ' returns Nothing even when the value does.
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_BeenInCare_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_BeenInCare", c) Then c = EnsembleViewModel.GetTextString("BeenInCare", "Been In Care")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_BeenInCare_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_BeenInCare")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Because VB string equality treats Nothing as "", this single test hides the field in
            ' View mode both when no pupil is loaded and when the stored code is blank.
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
  ''' MaxLength 50 appears only on the attribute. The getter does no trimming or length check and
  ''' returns whatever the lookup object holds.
  ''' </summary>
  <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
  Public Overloads ReadOnly Property PupilID_TimeInCare As String
    Get
      ' Text fields return a bracketed placeholder naming the column in design mode, so each one
      ' is recognisable on a design surface.
      If Bootstrapper.isDesignMode Then Return "(TimeInCare Value)"
      If PupilID_PupilLK Is Nothing Then Return Nothing
      Return PupilID_PupilLK.TimeInCare
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_TimeInCare_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_TimeInCare", c) Then c = EnsembleViewModel.GetTextString("TimeInCare", "Time In Care")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_TimeInCare_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_TimeInCare")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Only empty or missing text hides the field. Text made only of spaces is not equal to
            ' "", so it counts as content and stays visible.
            If PupilID_TimeInCare = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblPupil", "YoungCarer")>
  Public Overloads ReadOnly Property PupilID_YoungCarer As Boolean
    Get
      ' Boolean fields have no empty state, so design mode, a missing pupil and a genuine False
      ' all read the same to callers.
      If Bootstrapper.isDesignMode Then Return False
      If PupilID_PupilLK Is Nothing Then Return False
      Return PupilID_PupilLK.YoungCarer
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_YoungCarer_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_YoungCarer", c) Then c = EnsembleViewModel.GetTextString("YoungCarer", "Young Carer")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_YoungCarer_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_YoungCarer")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' For a boolean, the default rule shows the field in every view mode, so a False answer
          ' is displayed rather than hidden.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblPupil", "Contact1ID")>
  Public Overloads ReadOnly Property PupilID_Contact1ID As Guid?
    Get
      ' Design mode returns a fixed Guid parsed from text. At runtime the value comes from the
      ' lookup object below.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Returning Nothing from a Guid? property produces a value with HasValue False. The
      ' visibility rule below depends on that to hide the field.
      If PupilID_PupilLK Is Nothing Then Return Nothing
      Return PupilID_PupilLK.Contact1ID
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_Contact1ID_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Contact1ID", c) Then c = EnsembleViewModel.GetTextString("Contact1ID", "Contact 1ID")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_Contact1ID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_Contact1ID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a Guid? without a value hides the field. Any Guid that is present keeps
            ' it visible.
            If Not PupilID_Contact1ID.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblPupil", "Contact2ID")>
  Public Overloads ReadOnly Property PupilID_Contact2ID As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If PupilID_PupilLK Is Nothing Then Return Nothing
      ' This reads the second contact reference from the same lookup object as Contact1ID. Because
      ' the two properties are independent, either one can be present without the other.
      Return PupilID_PupilLK.Contact2ID
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_Contact2ID_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Contact2ID", c) Then c = EnsembleViewModel.GetTextString("Contact2ID", "Contact 2ID")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_Contact2ID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_Contact2ID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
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

  <VSEditor("tblPupil", "Contact1RelationshipType")>
  Public Overloads ReadOnly Property PupilID_Contact1RelationshipType As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If PupilID_PupilLK Is Nothing Then Return Nothing
      ' The value is returned as the raw Guid?. No _Formatted companion turns this relationship
      ' reference into readable text.
      Return PupilID_PupilLK.Contact1RelationshipType
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_Contact1RelationshipType_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Contact1RelationshipType", c) Then c = EnsembleViewModel.GetTextString("Contact1RelationshipType", "Contact 1Relationship Type")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not PupilID_Contact1RelationshipType.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblPupil", "Contact2RelationshipType")>
  Public Overloads ReadOnly Property PupilID_Contact2RelationshipType As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If PupilID_PupilLK Is Nothing Then Return Nothing
      ' The second contact's relationship reference is read the same way, so its presence is
      ' independent of Contact2ID.
      Return PupilID_PupilLK.Contact2RelationshipType
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_Contact2RelationshipType_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Contact2RelationshipType", c) Then c = EnsembleViewModel.GetTextString("Contact2RelationshipType", "Contact 2Relationship Type")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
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
  ''' MaxLength 250 appears only on the attribute. The getter returns the lookup object's text
  ''' unchanged.
  ''' </summary>
  <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
  Public Overloads ReadOnly Property PupilID_EducationEstablishment As String
    Get
      If Bootstrapper.isDesignMode Then Return "(EducationEstablishment Value)"
      If PupilID_PupilLK Is Nothing Then Return Nothing
      Return PupilID_PupilLK.EducationEstablishment
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_EducationEstablishment_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_EducationEstablishment", c) Then c = EnsembleViewModel.GetTextString("EducationEstablishment", "Education Establishment")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' As with the other text fields, a missing pupil and a blank establishment both hide
            ' the field in View mode. This happens through the Nothing-equals-"" comparison.
            If PupilID_EducationEstablishment = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
  Public Overloads ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
    Get
      ' CType converts the sample text to a Date when the designer reads the property. This gives
      ' date fields a value to render at design time.
      If Bootstrapper.isDesignMode Then Return CType("01-Jan-2000", Date)
      If PupilID_PupilLK Is Nothing Then Return Nothing
      Return PupilID_PupilLK.ContactShareInfoQuestionDate
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
    Get
      Dim c As String = ""
      If Not UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", c) Then
        ' Format dd-MMM-yy gives a two-digit day, the abbreviated month name and a two-digit year.
        ' CurrentUICulture supplies the month name, so it follows the user's interface language.
        ' The Date? is boxed as its underlying Date, so the custom format applies. A date without
        ' a value leaves c as the empty string.
        If PupilID_ContactShareInfoQuestionDate.HasValue Then c = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
      End If
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", c) Then c = EnsembleViewModel.GetTextString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A date without a value hides the field in View mode. Any other view mode shows it so
            ' it can be entered.
            If Not PupilID_ContactShareInfoQuestionDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
  Public Overloads ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      If PupilID_PupilLK Is Nothing Then Return False
      ' A missing pupil yields False here. The field is therefore indistinguishable from a pupil
      ' who has not allowed sharing with the first contact.
      Return PupilID_PupilLK.Contact1ShareInfoAllowed
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", c) Then c = EnsembleViewModel.GetTextString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' As with YoungCarer, the default rule always shows this boolean, so only the user-code
          ' hook can hide it.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
  Public Overloads ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      If PupilID_PupilLK Is Nothing Then Return False
      ' The second contact's sharing flag is read separately from the first. The two flags can
      ' differ for the same pupil.
      Return PupilID_PupilLK.Contact2ShareInfoAllowed
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", c) Then c = EnsembleViewModel.GetTextString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' The default rule always shows this field, so hiding it depends entirely on a Hide
          ' answer from UserCodeCheckVisibility.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 3 appears only on the attribute. The getter returns the stored nationality code
  ''' without mapping it to a name.
  ''' </summary>
  <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
  Public Overloads ReadOnly Property PupilID_NationalityCode As String
    Get
      If Bootstrapper.isDesignMode Then Return "(NationalityCode Value)"
      If PupilID_PupilLK Is Nothing Then Return Nothing
      Return PupilID_PupilLK.NationalityCode
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_NationalityCode_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_NationalityCode", c) Then c = EnsembleViewModel.GetTextString("NationalityCode", "Nationality Code")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_NationalityCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A missing or blank nationality code hides the field in View mode. Any non-empty code
            ' is shown as stored.
            If PupilID_NationalityCode = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblPupil", "EthnicGroup")>
  Public Overloads ReadOnly Property PupilID_EthnicGroup As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If PupilID_PupilLK Is Nothing Then Return Nothing
      ' The ethnic group is a Guid? reference rather than text. Its visibility therefore depends
      ' on HasValue, not on a string comparison.
      Return PupilID_PupilLK.EthnicGroup
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_EthnicGroup_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_EthnicGroup", c) Then c = EnsembleViewModel.GetTextString("EthnicGroup", "Ethnic Group")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not PupilID_EthnicGroup.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblPupil", "DOB")>
  Public Overloads ReadOnly Property PupilID_DOB As Date?
    Get
      ' This uses the same design-time date sample as ContactShareInfoQuestionDate, parsed from
      ' text by CType.
      If Bootstrapper.isDesignMode Then Return CType("01-Jan-2000", Date)
      If PupilID_PupilLK Is Nothing Then Return Nothing
      Return PupilID_PupilLK.DOB
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_DOB_Formatted As String
    Get
      Dim c As String = ""
      If Not UserGetFormattedValue("PupilID_DOB", c) Then
        ' The date is formatted exactly as the share-info question date, with the user-code hook
        ' able to override it for this field alone.
        If PupilID_DOB.HasValue Then c = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
      End If
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_DOB_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_DOB", c) Then c = EnsembleViewModel.GetTextString("DOB", "DOB")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_DOB_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_DOB")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A missing pupil or an unset birth date hides the field in View mode. Any other view
            ' mode shows it.
            If Not PupilID_DOB.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblPupil", "Gender", MaxLength:=1)>
  Public Overloads ReadOnly Property PupilID_Gender As String
    Get
      ' The sample "F" is one of the codes mapped in PupilID_Gender_Formatted, so a designer sees
      ' "Female" rather than an empty string.
      If Bootstrapper.isDesignMode Then Return "F"
      If PupilID_PupilLK Is Nothing Then Return Nothing
      Return PupilID_PupilLK.Gender
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_Gender_Formatted As String
    Get
      Dim c As String = ""
      If Not UserGetFormattedValue("PupilID_Gender", c) Then
        If PupilID_Gender Is Nothing Then
          c = ""
        Else
          ' Four codes are recognised; for example, "M" becomes "Male". Any unlisted code falls
          ' through to Case Else and displays nothing.
          Select Case PupilID_Gender
            Case "F"
              c = "Female"
            Case "M"
              c = "Male"
            Case "R"
              c = "Rather no say"
            Case "T"
              c = "Trans Gender"
            Case Else
              c = ""
          End Select
        End If
      End If
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_Gender_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Gender", c) Then c = EnsembleViewModel.GetTextString("Gender", "Gender")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_Gender_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_Gender")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' The emptiness test uses the raw code, not the formatted text. An unrecognised code
            ' therefore stays visible in View mode even though its formatted display is empty.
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
  ''' The attribute names tblContact rather than tblPupil. The value is still read from the same
  ''' PupilID_PupilLK object as the pupil fields above.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public Overloads ReadOnly Property PupilID_FirstName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
      If PupilID_PupilLK Is Nothing Then Return Nothing
      Return PupilID_PupilLK.FirstName
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_FirstName_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_FirstName", c) Then c = EnsembleViewModel.GetTextString("FirstName", "First Name")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode, a first name that is missing or an empty string hides the field.
            If PupilID_FirstName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public Overloads ReadOnly Property PupilID_AddressLine1 As String
    Get
      ' The design-time placeholder names the column, as with the other text fields.
      If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"
      If PupilID_PupilLK Is Nothing Then Return Nothing
      Return PupilID_PupilLK.AddressLine1
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_AddressLine1_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_AddressLine1", c) Then c = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
      Return c
    End Get
  End Property

  Public Overloads ReadOnly Property PupilID_AddressLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' This is the same emptiness test as the other text fields: a missing pupil or blank
            ' first address line hides the field only in View mode.
            If PupilID_AddressLine1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


End Class
