' Exposes fields of several looked-up records (activity section, exam board, ledger code,
' additional-information form and service type) as read-only properties for binding. Fields come
' with a caption getter and a visibility getter, and coded fields also get a text getter. Value
' getters read the matching *LK object through ?., so a missing record yields Nothing, 0 or False,
' and they return fixed sample values when Bootstrapper.IsDesignMode is set. Caption, text and
' visibility getters first ask the hooks UserGetLabelDsc, UserGetFormattedValue or
' UserCodeCheckVisibility, keyed by the property name without its suffix, and use built-in rules
' only when the hook gives no answer. Every getter here recomputes on each read and stores
' nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models.TortenixCoreEnums

Partial Public Class ExamSessionViewModel
  Implements IPupilActivityParentViewModel, IActivityServiceViewModel

  ''' <summary>
  ''' Archive caption for the activity level. Like every *_Label getter in this class, it lets the
  ''' UserGetLabelDsc hook supply the text first and turns to the language table only when the hook
  ''' returns False.
  ''' </summary>
  Public ReadOnly Property ActivityLevel_Archive_Label As String
    Get
      ' The return variable starts as an empty string, so a hook that reports success without
      ' writing any text leaves an empty caption rather than Nothing.
      ActivityLevel_Archive_Label = ""
      ' The hook key is the property name without _Label. When the hook returns True, the getter
      ' ends and returns whatever the return variable holds at that point.
      If UserGetLabelDsc("ActivityLevel_Archive", ActivityLevel_Archive_Label) = False Then
        ' Fallback uses language key Archive with English default Archive. All five
        ' *_Archive_Label getters in this file use this same key, so one translation entry changes
        ' all of their captions.
        ActivityLevel_Archive_Label = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
    End Get
  End Property

  ''' <summary>
  ''' Archive visibility does not depend on any field value. It is decided by the hook alone, or
  ''' shown by default.
  ''' </summary>
  Public ReadOnly Property ActivityLevel_Archive_Visible As Boolean
    Get
      ' Visibility is resolved in two stages. A Hide or Show answer from the hook wins outright,
      ' and only Notspecified falls through to the built-in rule.
      Select Case UserCodeCheckVisibility("ActivityLevel_Archive")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          ' This inner Select on ViewMode holds only Case Else, so with no hook answer the archive
          ' control is shown in every view mode.
          Select Case ViewMode
            Case Else : Return True
          End Select
        ' Any hook result other than the three named members hides the control. This includes
        ' values added to CheckVisibilityEnum later.
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The attribute arguments record table tblActivitySection, column ActivitySectionDsc and
  ''' MaxLength 200 for this property.
  ''' </summary>
  <VSEditor("tblActivitySection", "ActivitySectionDsc", MaxLength:=200)>
  Public ReadOnly Property ActivitySection_ActivitySectionDsc As String
    Get
      ' In design mode a bracketed placeholder is returned, so layouts show sample text without a
      ' loaded record.
      If Bootstrapper.IsDesignMode Then Return "(ActivitySectionDsc Value)"
      ' ?. yields Nothing instead of throwing when no activity section lookup is loaded.
      Return ActivitySection_ActivitySectionLK?.ActivitySectionDsc
    End Get
  End Property

  Public ReadOnly Property ActivitySection_ActivitySectionDsc_Label As String
    Get
      ActivitySection_ActivitySectionDsc_Label = ""
      If UserGetLabelDsc("ActivitySection_ActivitySectionDsc", ActivitySection_ActivitySectionDsc_Label) = False Then
        ' The language key is the bare column name ActivitySectionDsc, while the hook key carries
        ' the ActivitySection_ prefix. The English default is Activity Section.
        ActivitySection_ActivitySectionDsc_Label = XperiosLanguage.GetLanguageString("ActivitySectionDsc", "Activity Section")
      End If
    End Get
  End Property

  Public ReadOnly Property ActivitySection_ActivitySectionDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivitySection_ActivitySectionDsc")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          ' In Normal view an empty value hides the field, and in every other view mode it shows.
          Select Case ViewMode
            Case ViewModeEnum.Normal
              ' VB's = treats Nothing as equal to "". Example: with no section loaded the value is
              ' Nothing, so Nothing = "" is True and the field is hidden in Normal view.
              If ActivitySection_ActivitySectionDsc = "" Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same table as the description, with MaxLength 2000 for the longer narrative text.
  ''' </summary>
  <VSEditor("tblActivitySection", "ActivitySectionNarrative", MaxLength:=2000)>
  Public ReadOnly Property ActivitySection_ActivitySectionNarrative As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ActivitySectionNarrative Value)"
      ' Nothing when the lookup is missing, which the visibility rule below treats as empty.
      Return ActivitySection_ActivitySectionLK?.ActivitySectionNarrative
    End Get
  End Property

  Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Label As String
    Get
      ActivitySection_ActivitySectionNarrative_Label = ""
      If UserGetLabelDsc("ActivitySection_ActivitySectionNarrative", ActivitySection_ActivitySectionNarrative_Label) = False Then
        ActivitySection_ActivitySectionNarrative_Label = XperiosLanguage.GetLanguageString("ActivitySectionNarrative", "Activity Section Narrative")
      End If
    End Get
  End Property

  Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivitySection_ActivitySectionNarrative")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Normal
              ' As with the description, both an empty narrative and a missing lookup hide the
              ' field in Normal view.
              If ActivitySection_ActivitySectionNarrative = "" Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ActivitySection_Archive_Label As String
    Get
      ActivitySection_Archive_Label = ""
      If UserGetLabelDsc("ActivitySection_Archive", ActivitySection_Archive_Label) = False Then
        ' Shares the Archive language key with the other *_Archive_Label getters. Only the hook
        ' key ActivitySection_Archive differs.
        ActivitySection_Archive_Label = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
    End Get
  End Property

  Public ReadOnly Property ActivitySection_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivitySection_Archive")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            ' Single Case Else: shown in all view modes unless the hook hides it.
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Records table tblExamBoard, column ExamBoardName and MaxLength 50.
  ''' </summary>
  <VSEditor("tblExamBoard", "ExamBoardName", MaxLength:=50)>
  Public ReadOnly Property ExamBoard_ExamBoardName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ExamBoardName Value)"
      ' Reads from the exam board lookup, and is Nothing when that lookup is missing.
      Return ExamBoard_ExamBoardLK?.ExamBoardName
    End Get
  End Property

  Public ReadOnly Property ExamBoard_ExamBoardName_Label As String
    Get
      ExamBoard_ExamBoardName_Label = ""
      If UserGetLabelDsc("ExamBoard_ExamBoardName", ExamBoard_ExamBoardName_Label) = False Then
        ExamBoard_ExamBoardName_Label = XperiosLanguage.GetLanguageString("ExamBoardName", "Exam Board Name")
      End If
    End Get
  End Property

  Public ReadOnly Property ExamBoard_ExamBoardName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoard_ExamBoardName")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Normal
              ' An empty or missing board name hides the field in Normal view, because Nothing =
              ' "" is True in VB.
              If ExamBoard_ExamBoardName = "" Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ExamBoard_Archive_Label As String
    Get
      ExamBoard_Archive_Label = ""
      If UserGetLabelDsc("ExamBoard_Archive", ExamBoard_Archive_Label) = False Then
        ' Same Archive key and default as the other archive captions.
        ExamBoard_Archive_Label = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
    End Get
  End Property

  Public ReadOnly Property ExamBoard_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoard_Archive")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            ' Shown in every view mode unless the hook answers otherwise.
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The table argument is empty here, unlike every other VSEditor attribute in this file.
  ''' </summary>
  <VSEditor("", "GradeCnt")>
  Public ReadOnly Property ExamBoard_GradeCnt As Integer?
    Get
      ' Design mode returns 1, which is nonzero, so the Normal-view rule below would keep the
      ' sample visible.
      If Bootstrapper.IsDesignMode Then Return 1
      ' The result stays Nothing when the exam board lookup or its GradeCnt is missing. It is not
      ' coalesced to 0 as the integer codes further down are.
      Return ExamBoard_ExamBoardLK?.GradeCnt
    End Get
  End Property

  Public ReadOnly Property ExamBoard_GradeCnt_Label As String
    Get
      ExamBoard_GradeCnt_Label = ""
      If UserGetLabelDsc("ExamBoard_GradeCnt", ExamBoard_GradeCnt_Label) = False Then
        ' The English default Grade Cnt is the column name split into words.
        ExamBoard_GradeCnt_Label = XperiosLanguage.GetLanguageString("GradeCnt", "Grade Cnt")
      End If
    End Get
  End Property

  Public ReadOnly Property ExamBoard_GradeCnt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoard_GradeCnt")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Normal
              ' Comparing an Integer? with 0 gives Nothing when the count is Nothing, and If
              ' treats Nothing as False. Example: GradeCnt 0 gives True and the field is hidden,
              ' while a missing count falls through to Return True and stays visible.
              If ExamBoard_GradeCnt = 0 Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Records table tblLedgerCode, column LedgerCodeDsc and MaxLength 50.
  ''' </summary>
  <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
  Public ReadOnly Property LedgerCode_LedgerCodeDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(LedgerCodeDsc Value)"
      ' Nothing when no ledger code lookup is loaded.
      Return LedgerCode_LedgerCodeLK?.LedgerCodeDsc
    End Get
  End Property

  Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label As String
    Get
      LedgerCode_LedgerCodeDsc_Label = ""
      If UserGetLabelDsc("LedgerCode_LedgerCodeDsc", LedgerCode_LedgerCodeDsc_Label) = False Then
        LedgerCode_LedgerCodeDsc_Label = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
      End If
    End Get
  End Property

  Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Normal
              ' An empty or missing description hides the field in Normal view.
              If LedgerCode_LedgerCodeDsc = "" Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
  Public ReadOnly Property LedgerCode_LedgerCodeRef As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(LedgerCodeRef Value)"
      ' Same lookup as the description. The reference is returned as stored, with no formatting.
      Return LedgerCode_LedgerCodeLK?.LedgerCodeRef
    End Get
  End Property

  Public ReadOnly Property LedgerCode_LedgerCodeRef_Label As String
    Get
      LedgerCode_LedgerCodeRef_Label = ""
      If UserGetLabelDsc("LedgerCode_LedgerCodeRef", LedgerCode_LedgerCodeRef_Label) = False Then
        LedgerCode_LedgerCodeRef_Label = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
      End If
    End Get
  End Property

  Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Normal
              ' An empty or missing reference hides the field in Normal view.
              If LedgerCode_LedgerCodeRef = "" Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Integer code read from tblLedgerCode whose named values come from LedgerCodeTypeEnum.
  ''' </summary>
  <VSEditor("tblLedgerCode", "LedgerCodeType")>
  Public ReadOnly Property LedgerCode_LedgerCodeType As Integer
    Get
      ' Design mode returns the Asset member, so the formatted getter shows Asset as its sample.
      If Bootstrapper.IsDesignMode Then Return LedgerCodeTypeEnum.Asset
      ' If(..., 0) turns a missing lookup or a missing code into 0, so this property never returns
      ' Nothing.
      Return If(LedgerCode_LedgerCodeLK?.LedgerCodeType, 0)
    End Get
  End Property

  Public ReadOnly Property LedgerCode_LedgerCodeType_Formatted As String
    Get
      ' An empty start value is what the getter returns if the hook reports success without
      ' writing any text.
      LedgerCode_LedgerCodeType_Formatted = ""
      ' A True result from UserGetFormattedValue skips the built-in mapping. The getter then
      ' returns the return variable's current value.
      If UserGetFormattedValue("LedgerCode_LedgerCodeType", LedgerCode_LedgerCodeType_Formatted) = False Then
        ' The built-in mapping knows only Asset and Income. These texts are literal English and do
        ' not pass through XperiosLanguage, unlike the captions.
        Select Case LedgerCode_LedgerCodeType
          Case LedgerCodeTypeEnum.Asset : Return "Asset"
          Case LedgerCodeTypeEnum.Income : Return "Income"
        End Select
        ' Any code matching neither member yields an empty string rather than the raw number.
        Return ""
      End If
    End Get
  End Property

  Public ReadOnly Property LedgerCode_LedgerCodeType_Label As String
    Get
      LedgerCode_LedgerCodeType_Label = ""
      If UserGetLabelDsc("LedgerCode_LedgerCodeType", LedgerCode_LedgerCodeType_Label) = False Then
        LedgerCode_LedgerCodeType_Label = XperiosLanguage.GetLanguageString("LedgerCodeType", "Ledger Code Type")
      End If
    End Get
  End Property

  Public ReadOnly Property LedgerCode_LedgerCodeType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Normal
              ' In Normal view the field is hidden only when the code equals
              ' LedgerCodeTypeEnum.NotSpecified. Every other code shows it.
              If LedgerCode_LedgerCodeType = LedgerCodeTypeEnum.NotSpecified Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Visibility of the Asset option on its own. With no hook answer it is shown in every view mode,
  ''' with no ViewMode check and no dependence on the current code.
  ''' </summary>
  Public ReadOnly Property LedgerCode_LedgerCodeType_Asset_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Asset")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Income option, same rule as Asset: the hook decides, otherwise it is shown.
  ''' </summary>
  Public ReadOnly Property LedgerCode_LedgerCodeType_Income_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Income")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LedgerCode_Archive_Label As String
    Get
      LedgerCode_Archive_Label = ""
      If UserGetLabelDsc("LedgerCode_Archive", LedgerCode_Archive_Label) = False Then
        ' Same shared Archive key and default.
        LedgerCode_Archive_Label = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
    End Get
  End Property

  Public ReadOnly Property LedgerCode_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCode_Archive")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            ' Shown in all view modes unless the hook hides it.
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Records table tblTortenixForm, column TortenixFormDsc and MaxLength 100. The value comes from
  ''' the additional-information form lookup.
  ''' </summary>
  <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(TortenixFormDsc Value)"
      ' Nothing when no form lookup is loaded.
      Return AdditionalInformationForm_TortenixFormLK?.TortenixFormDsc
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
    Get
      AdditionalInformationForm_TortenixFormDsc_Label = ""
      If UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", AdditionalInformationForm_TortenixFormDsc_Label) = False Then
        ' The hook key has the AdditionalInformationForm_ prefix, while the language key is the
        ' bare column name with default Tortenix Form.
        AdditionalInformationForm_TortenixFormDsc_Label = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
      End If
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Normal
              ' An empty or missing form description hides the field in Normal view.
              If AdditionalInformationForm_TortenixFormDsc = "" Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblTortenixForm", "TortenixFormType")>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormType As Integer
    Get
      ' Design mode returns AuditionApplication, the first member the formatted getter maps.
      If Bootstrapper.IsDesignMode Then Return TortenixFormModel.TortenixFormTypeEnum.AuditionApplication
      ' A missing lookup or type reads as 0 through If(..., 0), never Nothing.
      Return If(AdditionalInformationForm_TortenixFormLK?.TortenixFormType, 0)
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted As String
    Get
      ' Left empty if the UserGetFormattedValue hook succeeds without writing any text.
      AdditionalInformationForm_TortenixFormType_Formatted = ""
      If UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", AdditionalInformationForm_TortenixFormType_Formatted) = False Then
        ' Eight named form types map to literal English text with spaces inserted. Unmatched codes
        ' fall through to the empty string below.
        Select Case AdditionalInformationForm_TortenixFormType
          Case TortenixFormModel.TortenixFormTypeEnum.AuditionApplication : Return "Audition Application"
          Case TortenixFormModel.TortenixFormTypeEnum.EventApplication : Return "Event Application"
          Case TortenixFormModel.TortenixFormTypeEnum.ExamApplication : Return "Exam Application"
          Case TortenixFormModel.TortenixFormTypeEnum.GroupApplication : Return "Group Application"
          Case TortenixFormModel.TortenixFormTypeEnum.TuitionApplication : Return "Tuition Application"
          Case TortenixFormModel.TortenixFormTypeEnum.HireApplication : Return "Hire Application"
          Case TortenixFormModel.TortenixFormTypeEnum.RecordCard : Return "Record Card"
          Case TortenixFormModel.TortenixFormTypeEnum.NoteOfInterest : Return "Note Of Interest"
        End Select
        Return ""
      End If
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label As String
    Get
      AdditionalInformationForm_TortenixFormType_Label = ""
      If UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", AdditionalInformationForm_TortenixFormType_Label) = False Then
        ' Default caption Tortenix Form Type under language key TortenixFormType.
        AdditionalInformationForm_TortenixFormType_Label = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
      End If
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Normal
              ' Hidden in Normal view only when the type equals TortenixFormTypeEnum.NotSpecified.
              If AdditionalInformationForm_TortenixFormType = TortenixFormModel.TortenixFormTypeEnum.NotSpecified Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Each of the eight per-type *_Visible getters from here on uses the same rule: the hook's Hide
  ''' or Show wins, Notspecified shows, and any other result hides.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Event application option: the hook decides, otherwise shown.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Exam application option: the hook decides, otherwise shown.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Group application option: the hook decides, otherwise shown.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Tuition application option: the hook decides, otherwise shown.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Hire application option: the hook decides, otherwise shown.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Record card option: the hook decides, otherwise shown.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Note of interest option: the hook decides, otherwise shown.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean flag from tblTortenixForm, with no MaxLength argument.
  ''' </summary>
  <VSEditor("tblTortenixForm", "AllowTeacherToView")>
  Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      ' A missing form lookup reads as False, the same value design mode returns.
      Return If(AdditionalInformationForm_TortenixFormLK?.AllowTeacherToView, False)
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Label As String
    Get
      AdditionalInformationForm_AllowTeacherToView_Label = ""
      If UserGetLabelDsc("AdditionalInformationForm_AllowTeacherToView", AdditionalInformationForm_AllowTeacherToView_Label) = False Then
        AdditionalInformationForm_AllowTeacherToView_Label = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
      End If
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_AllowTeacherToView")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          ' Visibility ignores the flag's value, so a False flag is still shown in Normal view.
          ' The text fields, by contrast, hide when empty.
          Select Case ViewMode
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
    Get
      AdditionalInformationForm_Archive_Label = ""
      If UserGetLabelDsc("AdditionalInformationForm_Archive", AdditionalInformationForm_Archive_Label) = False Then
        ' Same shared Archive key and default as the other archive captions.
        AdditionalInformationForm_Archive_Label = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            ' Shown in every view mode unless the hook answers otherwise.
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Records table tblServiceType, column ServiceTypeDsc and MaxLength 100.
  ''' </summary>
  <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
  Public ReadOnly Property ServiceType_ServiceTypeDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
      ' Nothing when no service type lookup is loaded.
      Return ServiceType_ServiceTypeLK?.ServiceTypeDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
    Get
      ServiceType_ServiceTypeDsc_Label = ""
      If UserGetLabelDsc("ServiceType_ServiceTypeDsc", ServiceType_ServiceTypeDsc_Label) = False Then
        ' Default caption Service Type under language key ServiceTypeDsc.
        ServiceType_ServiceTypeDsc_Label = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Normal
              ' An empty or missing service type description hides the field in Normal view.
              If ServiceType_ServiceTypeDsc = "" Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same table and length limit as the description, column ServiceTypeTitle.
  ''' </summary>
  <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
  Public ReadOnly Property ServiceType_ServiceTypeTitle As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ServiceTypeTitle Value)"
      ' Nothing when the service type lookup is missing.
      Return ServiceType_ServiceTypeLK?.ServiceTypeTitle
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeTitle_Label As String
    Get
      ServiceType_ServiceTypeTitle_Label = ""
      If UserGetLabelDsc("ServiceType_ServiceTypeTitle", ServiceType_ServiceTypeTitle_Label) = False Then
        ServiceType_ServiceTypeTitle_Label = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeTitle_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeTitle")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Normal
              ' An empty or missing title hides the field in Normal view, and it shows in all
              ' other modes.
              If ServiceType_ServiceTypeTitle = "" Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Subtitle column from tblServiceType, MaxLength 100.
  ''' </summary>
  <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
  Public ReadOnly Property ServiceType_ServiceTypeSubTitle As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ServiceTypeSubTitle Value)"
      ' Reads the same service type lookup as the description and title, and returns Nothing when
      ' it is absent.
      Return ServiceType_ServiceTypeLK?.ServiceTypeSubTitle
    End Get
  End Property

End Class
