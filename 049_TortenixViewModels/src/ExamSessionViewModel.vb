' Presents one exam session record to a data-bound form, giving each field a value property plus
' companion label, visibility, tooltip and, for dates, formatted-text properties. Getters answer
' in three tiers: a fixed placeholder in design mode, the loaded ItemModel when there is one, and
' otherwise the matching column of the LKExamSessionViewModel lookup row, fetched by column name
' through GetValue. Setters write into ItemModel through ChangePropertyValue, raise change
' notifications only when it reports a change, and then call PropertyModified with the prior value
' either way. FullDsc and Audience are loaded lazily on first read through ReadFullDsc and
' ReadAudience. Each companion property asks a user override hook first (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip, UserGetFormattedValue) and falls back to a built-in
' default only when the hook supplies nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Imports Zendevio.DataProxy
Imports Tortenix.DataProxy
Imports System.Collections.ObjectModel

Partial Public Class ExamSessionViewModel
  Inherits RecordCardBaseViewModel(Of ExamSessionModel)


#Region "Lookups"

#Region "Lookup Collections"


  ''' <summary>
  ''' Lookup view models typed by the ILKExamSessionViewModel interface; being a private property,
  ''' bindings cannot reach it directly and must go through members of this class.
  ''' </summary>
  Private Property vmLK As ObservableCollection(Of ILKExamSessionViewModel)











#End Region

#Region "Lookup Properties"

#End Region

#Region "Associated Lookups"


  ''' <summary>
  ''' Backing fields for the selected entry of each associated lookup; each name pairs the record
  ''' column with the lookup view model type that resolves it.
  ''' </summary>
  Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel

  Private m_ActivitySection_ActivitySectionLK As LKActivitySectionViewModel

  Private m_ActivityLevel_ActivityLevelLK As LKActivityLevelViewModel

  Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel

  Private m_ExamBoard_ExamBoardLK As LKExamBoardViewModel

  Private m_VATCode_VATCodeLK As LKVATCodeViewModel

  Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel


#End Region


#End Region

#Region "Business Properties and Methods"


#Region "Data Properties"


  Private FinanceManager As FinanceManager

  ''' <summary>
  ''' Key of the exam session. With no ItemModel and no lookup row the getter returns Nothing, which
  ''' for the non-nullable Guid type yields the structure's default value rather than a null.
  ''' </summary>
  <VSEditor("tblExamSession", "ExamSession")>
  Public Property ExamSession As Guid
    Get
      If IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel Is Nothing Then
          ' If BusinessEntity is defined
          If Me.LKExamSessionViewModel IsNot Nothing Then
            Return Me.LKExamSessionViewModel.GetValue(Of Guid)("ID")
          Else
            Return Nothing
          End If
        Else
          Return ItemModel.ExamSession
        End If
      End If
    End Get
    Set(value As Guid)
      ' OldVal is captured before ChangePropertyValue runs so PropertyModified receives the prior
      ' value. The setter writes straight into ItemModel and has no lookup-row fallback, so it
      ' needs a loaded model.
      Dim OldVal = ItemModel.ExamSession
      If ChangePropertyValue(ItemModel.ExamSession, value, "ExamSession") Then
        RaisePropertyChanged("ExamSession")
      End If
      ' Called whether or not the value actually changed, so assigning the same key still reports
      ' a modification to the base class.
      PropertyModified("ExamSession", OldVal, True)
    End Set
  End Property

  Public ReadOnly Property ExamSession_Label As String
    Get
      Dim displayName As String = ""
      ' When UserGetLabelDsc returns True it has already filled displayName; only on False is the
      ' localised text fetched under the field key, with the English caption as the default.
      If UserGetLabelDsc("ExamSession", displayName) = False Then
        displayName = EnsembleViewModel.GetTextString("ExamSession", "Exam Session")
      End If
      Return displayName
    End Get
  End Property

  Public ReadOnly Property ExamSession_Visible As Boolean
    Get
      ' Mapping shared by every _Visible property: Show gives True, Categories gives False, any
      ' value outside the three listed gives False, and Auto defers to ViewMode. For this key both
      ' ViewMode branches return True, so under Auto the field is visible in every mode.
      Select Case UserCodeCheckVisibility("ExamSession")
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Categories : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Entry : Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ExamSession_ToolTip As String
    Get
      Dim toolTipText As String = UserDefinedToolTip("ExamSession")
      ' In Visual Basic a Nothing string compares equal to "", so a hook that returns Nothing also
      ' falls back to the default tooltip.
      If toolTipText = "" Then
        toolTipText = "Enter ExamSession"
      End If
      Return toolTipText
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 100 on the editor attribute bounds the description, while the property itself does
  ''' not truncate what it is given.
  ''' </summary>
  <VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:=100)>
  Public Property ExamSessionDsc As String
    Get
      If IsDesignMode Then
        Return "(ExamSessionDsc Value)"
      Else
        If ItemModel Is Nothing Then
          ' If BusinessEntity is defined
          If Me.LKExamSessionViewModel IsNot Nothing Then
            Return Me.LKExamSessionViewModel.GetValue(Of String)("ExamSessionDsc")
          Else
            Return Nothing
          End If
        Else
          Return ItemModel.ExamSessionDsc
        End If
      End If
    End Get
    Set(value As String)
      ' A Nothing assignment is dropped silently, with no notification and no PropertyModified
      ' call; clearing the field therefore requires assigning "".
      If value IsNot Nothing Then
        Dim OldVal = ItemModel.ExamSessionDsc
        If ChangePropertyValue(ItemModel.ExamSessionDsc, value, "ExamSessionDsc") Then
          RaisePropertyChanged("ExamSessionDsc")
        End If
        PropertyModified("ExamSessionDsc", OldVal, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ExamSessionDsc_Label As String
    Get
      Dim displayName As String = ""
      If UserGetLabelDsc("ExamSessionDsc", displayName) = False Then
        displayName = EnsembleViewModel.GetTextString("ExamSessionDsc", "Exam Session")
      End If
      Return displayName
    End Get
  End Property

  Public ReadOnly Property ExamSessionDsc_Visible As Boolean
    Get
      ' Under Auto in Entry mode the field is hidden when it is empty or Nothing, since both
      ' compare equal to ""; for example, a new record with no description shows this field only
      ' in modes other than Entry.
      Select Case UserCodeCheckVisibility("ExamSessionDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Categories : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Entry
              If ExamSessionDsc = "" Then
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

  Public ReadOnly Property ExamSessionDsc_ToolTip As String
    Get
      Dim toolTipText As String = UserDefinedToolTip("ExamSessionDsc")
      If toolTipText = "" Then
        toolTipText = "Enter ExamSessionDsc"
      End If
      Return toolTipText
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 30 on the editor attribute bounds the code; the setter, like the description's,
  ''' ignores Nothing.
  ''' </summary>
  <VSEditor("tblExamSession", "ExamSessionCode", MaxLength:=30)>
  Public Property ExamSessionCode As String
    Get
      If IsDesignMode Then
        Return "(ExamSessionCode Value)"
      Else
        If ItemModel Is Nothing Then
          ' If BusinessEntity is defined
          If Me.LKExamSessionViewModel IsNot Nothing Then
            Return Me.LKExamSessionViewModel.GetValue(Of String)("ExamSessionCode")
          Else
            Return Nothing
          End If
        Else
          Return ItemModel.ExamSessionCode
        End If
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldVal = ItemModel.ExamSessionCode
        If ChangePropertyValue(ItemModel.ExamSessionCode, value, "ExamSessionCode") Then
          RaisePropertyChanged("ExamSessionCode")
        End If
        PropertyModified("ExamSessionCode", OldVal, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ExamSessionCode_Label As String
    Get
      Dim displayName As String = ""
      If UserGetLabelDsc("ExamSessionCode", displayName) = False Then
        displayName = EnsembleViewModel.GetTextString("ExamSessionCode", "Exam Session Code")
      End If
      Return displayName
    End Get
  End Property

  Public ReadOnly Property ExamSessionCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Categories : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Entry
              ' Same Entry-mode rule as the description: an empty or Nothing code hides the field
              ' when visibility is Auto.
              If ExamSessionCode = "" Then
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

  Public ReadOnly Property ExamSessionCode_ToolTip As String
    Get
      Dim toolTipText As String = UserDefinedToolTip("ExamSessionCode")
      If toolTipText = "" Then
        toolTipText = "Enter ExamSessionCode"
      End If
      Return toolTipText
    End Get
  End Property

  ''' <summary>
  ''' Non-nullable key, so a record always carries a ServiceType value; an unresolved getter path
  ''' yields the Guid default.
  ''' </summary>
  <VSEditor("tblExamSession", "ServiceType")>
  Public Property ServiceType As Guid
    Get
      If IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel Is Nothing Then
          ' If BusinessEntity is defined
          If Me.LKExamSessionViewModel IsNot Nothing Then
            Return Me.LKExamSessionViewModel.GetValue(Of Guid)("ServiceType")
          Else
            Return Nothing
          End If
        Else
          Return ItemModel.ServiceType
        End If
      End If
    End Get
    Set(value As Guid)
      Dim OldVal = ItemModel.ServiceType
      If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
        RaisePropertyChanged("ServiceType")
      End If
      PropertyModified("ServiceType", OldVal, True)
    End Set
  End Property

  Public ReadOnly Property ServiceType_Label As String
    Get
      Dim displayName As String = ""
      If UserGetLabelDsc("ServiceType", displayName) = False Then
        displayName = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
      End If
      Return displayName
    End Get
  End Property

  Public ReadOnly Property ServiceType_Visible As Boolean
    Get
      ' Under Auto the service type is visible in every ViewMode because both inner branches
      ' return True.
      Select Case UserCodeCheckVisibility("ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Categories : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Entry : Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ServiceType_ToolTip As String
    Get
      Dim toolTipText As String = UserDefinedToolTip("ServiceType")
      If toolTipText = "" Then
        toolTipText = "Enter ServiceType"
      End If
      Return toolTipText
    End Get
  End Property

  Public ReadOnly Property StartDate_Formatted As String
    Get
      Dim FormattedValue As String = ""
      ' A user formatter takes priority; otherwise the pattern gives a two-digit day, the month
      ' abbreviation of the current UI culture and a two-digit year, so day 5 renders as 05 and
      ' the month name follows the user's language.
      If UserGetFormattedValue("StartDate", FormattedValue) = False Then
        FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
      End If
      Return FormattedValue
    End Get
  End Property

  ''' <summary>
  ''' Design mode returns a string literal that Visual Basic converts to Date on return. An
  ''' unresolved getter returns Nothing, which becomes the Date default rather than a null.
  ''' </summary>
  <VSEditor("tblExamSession", "StartDate")>
  Public Property StartDate As Date
    Get
      If IsDesignMode Then
        Return "01-Jan-2000"
      Else
        If ItemModel Is Nothing Then
          ' If BusinessEntity is defined
          If Me.LKExamSessionViewModel IsNot Nothing Then
            Return Me.LKExamSessionViewModel.GetValue(Of Date)("StartDate")
          Else
            Return Nothing
          End If
        Else
          Return ItemModel.StartDate
        End If
      End If
    End Get
    Set(value As Date)
      Dim OldVal = ItemModel.StartDate
      If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
        RaisePropertyChanged("StartDate")
        ' StartDate_Formatted is derived from StartDate, so a bound display of it is told to
        ' refresh as well.
        RaisePropertyChanged("StartDate_Formatted")
      End If
      PropertyModified("StartDate", OldVal, True)
    End Set
  End Property

  Public ReadOnly Property StartDate_Label As String
    Get
      Dim displayName As String = ""
      If UserGetLabelDsc("StartDate", displayName) = False Then
        displayName = EnsembleViewModel.GetTextString("StartDate", "Start Date")
      End If
      Return displayName
    End Get
  End Property

  Public ReadOnly Property StartDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Categories : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Entry
              ' Comparing a Date to Nothing tests for the default Date, so an unset start date
              ' hides the field in Entry mode when visibility is Auto.
              If StartDate = Nothing Then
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

  Public ReadOnly Property StartDate_ToolTip As String
    Get
      Dim toolTipText As String = UserDefinedToolTip("StartDate")
      If toolTipText = "" Then
        toolTipText = "Enter StartDate"
      End If
      Return toolTipText
    End Get
  End Property

  Public ReadOnly Property EndDate_Formatted As String
    Get
      Dim FormattedValue As String = ""
      ' Same fallback as StartDate_Formatted: a user formatter first, then the two-digit day,
      ' UI-culture month abbreviation and two-digit year pattern.
      If UserGetFormattedValue("EndDate", FormattedValue) = False Then
        FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
      End If
      Return FormattedValue
    End Get
  End Property

  ''' <summary>
  ''' End date follows the StartDate pattern; no check here relates it to StartDate.
  ''' </summary>
  <VSEditor("tblExamSession", "EndDate")>
  Public Property EndDate As Date
    Get
      If IsDesignMode Then
        Return "01-Jan-2000"
      Else
        If ItemModel Is Nothing Then
          ' If BusinessEntity is defined
          If Me.LKExamSessionViewModel IsNot Nothing Then
            Return Me.LKExamSessionViewModel.GetValue(Of Date)("EndDate")
          Else
            Return Nothing
          End If
        Else
          Return ItemModel.EndDate
        End If
      End If
    End Get
    Set(value As Date)
      Dim OldVal = ItemModel.EndDate
      If ChangePropertyValue(ItemModel.EndDate, value, "EndDate") Then
        RaisePropertyChanged("EndDate")
        ' Keeps the formatted end-date text in step with the raw value.
        RaisePropertyChanged("EndDate_Formatted")
      End If
      PropertyModified("EndDate", OldVal, True)
    End Set
  End Property

  Public ReadOnly Property EndDate_Label As String
    Get
      Dim displayName As String = ""
      If UserGetLabelDsc("EndDate", displayName) = False Then
        displayName = EnsembleViewModel.GetTextString("EndDate", "End Date")
      End If
      Return displayName
    End Get
  End Property

  Public ReadOnly Property EndDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EndDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Categories : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Entry
              ' An end date equal to the Date default counts as unset and hides the field in Entry
              ' mode under Auto.
              If EndDate = Nothing Then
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

  Public ReadOnly Property EndDate_ToolTip As String
    Get
      Dim toolTipText As String = UserDefinedToolTip("EndDate")
      If toolTipText = "" Then
        toolTipText = "Enter EndDate"
      End If
      Return toolTipText
    End Get
  End Property

  ''' <summary>
  ''' Long description, bounded to 10000 characters by the editor attribute, whose text is loaded on
  ''' demand rather than with the rest of the record.
  ''' </summary>
  <VSEditor("tblExamSession", "FullDsc", MaxLength:=10000)>
  Public Property FullDsc As String
    Get
      If IsDesignMode Then
        Return "(FullDsc Value)"
      Else
        If ItemModel Is Nothing Then
          ' If BusinessEntity is defined
          If Me.LKExamSessionViewModel IsNot Nothing Then
            Return Me.LKExamSessionViewModel.GetValue(Of String)("FullDsc")
          Else
            Return Nothing
          End If
        Else
          ' Lazy load: a record not in the Created state triggers ReadFullDsc on its first read.
          ' The _Read flag stops further loads, and the _Reading flag stops a second load from
          ' starting while one is in progress, for example if the read re-enters this getter.
          ' Newly created records never load.
          If ItemModel.ObjectState <> ObjectStateEnum.Created AndAlso ItemModel.FullDsc_Read = False AndAlso ItemModel.FullDsc_Reading = False Then
            ReadFullDsc()
          End If
          Return ItemModel.FullDsc
        End If
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldVal = ItemModel.FullDsc
        If ChangePropertyValue(ItemModel.FullDsc, value, "FullDsc") Then
          RaisePropertyChanged("FullDsc")
        End If
        ' Set for every non-Nothing assignment, even when ChangePropertyValue reported no change,
        ' so saving code that checks FullDsc_Modified will treat the text as edited.
        ItemModel.FullDsc_Modified = True
        PropertyModified("FullDsc", OldVal, True)
      End If
    End Set
  End Property

  Public ReadOnly Property FullDsc_Label As String
    Get
      Dim displayName As String = ""
      If UserGetLabelDsc("FullDsc", displayName) = False Then
        displayName = EnsembleViewModel.GetTextString("FullDsc", "Full")
      End If
      Return displayName
    End Get
  End Property

  Public ReadOnly Property FullDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FullDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Categories : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Entry
              ' Evaluating visibility in Entry mode reads FullDsc, so the first visibility check
              ' can itself trigger ReadFullDsc.
              If FullDsc = "" Then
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

  Public ReadOnly Property FullDsc_ToolTip As String
    Get
      Dim toolTipText As String = UserDefinedToolTip("FullDsc")
      If toolTipText = "" Then
        toolTipText = "Enter FullDsc"
      End If
      Return toolTipText
    End Get
  End Property

  ''' <summary>
  ''' Audience text, bounded to 10000 characters, follows the same on-demand load and modified-flag
  ''' pattern as FullDsc.
  ''' </summary>
  <VSEditor("tblExamSession", "Audience", MaxLength:=10000)>
  Public Property Audience As String
    Get
      If IsDesignMode Then
        Return "(Audience Value)"
      Else
        If ItemModel Is Nothing Then
          ' If BusinessEntity is defined
          If Me.LKExamSessionViewModel IsNot Nothing Then
            Return Me.LKExamSessionViewModel.GetValue(Of String)("Audience")
          Else
            Return Nothing
          End If
        Else
          ' Same guards as FullDsc: the load is skipped for Created records, for text already read
          ' and while a read is in progress.
          If ItemModel.ObjectState <> ObjectStateEnum.Created AndAlso ItemModel.Audience_Read = False AndAlso ItemModel.Audience_Reading = False Then
            ReadAudience()
          End If
          Return ItemModel.Audience
        End If
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldVal = ItemModel.Audience
        If ChangePropertyValue(ItemModel.Audience, value, "Audience") Then
          RaisePropertyChanged("Audience")
        End If
        ' Flags the Audience text as edited on every non-Nothing assignment, including one that
        ' repeats the current value.
        ItemModel.Audience_Modified = True
        PropertyModified("Audience", OldVal, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Audience_Label As String
    Get
      Dim displayName As String = ""
      If UserGetLabelDsc("Audience", displayName) = False Then
        displayName = EnsembleViewModel.GetTextString("Audience", "Audience")
      End If
      Return displayName
    End Get
  End Property

  Public ReadOnly Property Audience_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Audience")
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Categories : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Entry
              ' Checking visibility in Entry mode reads Audience and can therefore start
              ' ReadAudience.
              If Audience = "" Then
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

  Public ReadOnly Property Audience_ToolTip As String
    Get
      Dim toolTipText As String = UserDefinedToolTip("Audience")
      If toolTipText = "" Then
        toolTipText = "Enter Audience"
      End If
      Return toolTipText
    End Get
  End Property

  ''' <summary>
  ''' Optional reference, where Nothing means no activity section is chosen;
  ''' ActivitySection_IsChecked and ActivitySection_Visible both test for it.
  ''' </summary>
  <VSEditor("tblExamSession", "ActivitySection")>
  Public Property ActivitySection As Guid?
    Get
      If IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel Is Nothing Then
          ' If BusinessEntity is defined
          If Me.LKExamSessionViewModel IsNot Nothing Then
            Return Me.LKExamSessionViewModel.GetValue(Of Guid?)("ActivitySection")
          Else
            Return Nothing
          End If
        Else
          If ItemModel.ActivitySection Is Nothing Then
            Return Nothing
          Else
            Return ItemModel.ActivitySection
          End If
        End If
      End If
    End Get
    Set(value As Guid?)
      ' Unlike the string setters, Nothing is accepted here and is how the reference is cleared.
      Dim OldVal = ItemModel.ActivitySection
      If ChangePropertyValue(ItemModel.ActivitySection, value, "ActivitySection") Then
        RaisePropertyChanged("ActivitySection")
      End If
      PropertyModified("ActivitySection", OldVal, True)
    End Set
  End Property

  Public ReadOnly Property ActivitySection_Label As String
    Get
      Dim displayName As String = ""
      If UserGetLabelDsc("ActivitySection", displayName) = False Then
        displayName = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
      End If
      Return displayName
    End Get
  End Property

  ''' <summary>
  ''' Checkbox-style switch over the optional section: the getter reports whether a section is set,
  ''' and the setter clears it or picks a default.
  ''' </summary>
  Public Property ActivitySection_IsChecked As Boolean
    Get
      Return ActivitySection IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim OldVal = ActivitySection IsNot Nothing
      Dim NewValue As Guid?
      ' Unchecking clears the reference through the ActivitySection setter, which raises its own
      ' ActivitySection notification and PropertyModified call.
      If value = False Then
        NewValue = Nothing
        ActivitySection = NewValue
      Else
        ' With no available sections, checking only shows a message. ActivitySection stays
        ' Nothing, so when the notifications below fire, a bound checkbox re-reads the getter and
        ' returns to unchecked.
        If AvailableActivitySectionLK.Count = 0 Then
          DisplayMessage("Select " & ActivitySection_Label, "No 'Activity Sections' found. Please close this form and define at least one 'Activity Section' in order to select this option")
        Else
          ' Checking selects the first available section through the lookup property instead of
          ' assigning ActivitySection directly; for example, a list of three sections preselects
          ' the one at index 0.
          ActivitySection_ActivitySectionLK = AvailableActivitySectionLK(0)
          RaisePropertyChanged("ActivitySection_ActivitySectionLK")
        End If
      End If
      ' Raised on every path, including the failed one, so bound controls always re-read the
      ' checked state and visibility.
      RaisePropertyChanged("ActivitySection_IsChecked")
      RaisePropertyChanged("ActivitySection_Visible")
      ' OldVal here is the previous checked state as a Boolean, not the previous Guid.
      PropertyModified("ActivitySection_IsChecked", OldVal, True)
    End Set
  End Property

  Public ReadOnly Property ActivitySection_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivitySection")
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Categories : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Entry
              ' Under Auto in Entry mode the section field is hidden until a section has been
              ' chosen.
              If ActivitySection Is Nothing Then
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

  Public ReadOnly Property ActivitySection_ToolTip As String
    Get
      Dim toolTipText As String = UserDefinedToolTip("ActivitySection")
      If toolTipText = "" Then
        toolTipText = "Enter ActivitySection"
      End If
      Return toolTipText
    End Get
  End Property

  ''' <summary>
  ''' Optional activity level, read through the same three tiers as ActivitySection and cleared by
  ''' assigning Nothing.
  ''' </summary>
  <VSEditor("tblExamSession", "ActivityLevel")>
  Public Property ActivityLevel As Guid?
    Get
      If IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel Is Nothing Then
          ' If BusinessEntity is defined
          If Me.LKExamSessionViewModel IsNot Nothing Then
            Return Me.LKExamSessionViewModel.GetValue(Of Guid?)("ActivityLevel")
          Else
            Return Nothing
          End If
        Else
          If ItemModel.ActivityLevel Is Nothing Then
            Return Nothing
          Else
            Return ItemModel.ActivityLevel
          End If
        End If
      End If
    End Get
    Set(value As Guid?)
      ' The setter accepts Nothing and reports the previous Guid? to PropertyModified even when
      ' nothing changed.
      Dim OldVal = ItemModel.ActivityLevel
      If ChangePropertyValue(ItemModel.ActivityLevel, value, "ActivityLevel") Then
        RaisePropertyChanged("ActivityLevel")
      End If
      PropertyModified("ActivityLevel", OldVal, True)
    End Set
  End Property

  Public ReadOnly Property ActivityLevel_Label As String
    Get
      Dim displayName As String = ""
      If UserGetLabelDsc("ActivityLevel", displayName) = False Then
        ' Falls back to the localised text under the ActivityLevel key, with the English caption
        ' as the default.
        displayName = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
      End If
      Return displayName
    End Get
  End Property


#Region "Other Properties"


#Region "Media"


  ''' <summary>
  ''' Media bytes held by the view model itself rather than by ItemModel, kept alongside
  ''' m_ContentType.
  ''' </summary>
  Private m_MediaData As Byte()

  Private m_ContentType As String

  ''' <summary>
  ''' Auto-implemented, so setting it raises no change notification and bound controls are not told
  ''' when it flips.
  ''' </summary>
  Public Property MediaHasChanged As Boolean

#End Region


#End Region


#End Region

#Region "View Model Collection Properties"


#Region "ExamSessionApplicantViewModelCollection"

  ''' <summary>
  ''' Backing field for the collection of applicant view models that belong to this exam session.
  ''' </summary>
  Private m_ExamSessionApplicantViewModelCollection As ExamSessionApplicantViewModelCollection

#End Region


#End Region

#End Region

#Region "Create Model Methods"

#End Region

#Region "Lookup Source"

#End Region

End Class
