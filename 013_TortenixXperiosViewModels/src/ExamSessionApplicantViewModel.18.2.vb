Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks

Partial Public Class ExamSessionApplicantViewModel
  Inherits PupilActivityViewModel

  ''' <summary>
  ''' Unlike the field properties below, ExecCode here returns True without consulting ViewMode.
  ''' Any unrecognised visibility result hides it.
  ''' </summary>
  Public ReadOnly Property ExamSession_ExamSessionStatus_Pending_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_ExamSessionStatus_Pending")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode : Return True
        Case Else : Return False
      End Select
    End Get
  End Property


#Region " Exam Session [Properties] " 

  ''' <summary>
  ''' Each field below follows one pattern. The value is read from ExamSession_ExamSessionLK, the
  ''' _Label property prefers a user label over the translated default, and the _Visible property
  ''' applies the user visibility setting.
  ''' </summary>
  <VSEditor("tblExamSession", "ExamBoard")>
  Public ReadOnly Property ExamSession_ExamBoard As Guid
    Get
      ' Design mode returns before reading ExamSession_ExamSessionLK, so no lookup is needed to
      ' render the designer.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim l As LKExamSessionViewModel = ExamSession_ExamSessionLK
      ' Nothing converted to Guid is Guid.Empty, the same value design mode returns. Callers
      ' cannot tell an unloaded lookup from an empty board this way.
      If l Is Nothing Then Return Nothing
      Return l.ExamBoard
    End Get
  End Property
  Public ReadOnly Property ExamSession_ExamBoard_Label As String
    Get
      Dim l As String = ""
      ' A label supplied through UserGetLabelDsc takes priority. Otherwise the language string
      ' is used, with the English text as the default when no translation exists.
      If Not Me.UserGetLabelDsc("ExamSession_ExamBoard", l) Then l = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_ExamBoard_Visible As Boolean
    Get
      ' Hidde and Show decide directly. ExecCode falls through to the mode rules, and any other
      ' result hides the field.
      Select Case UserCodeCheckVisibility("ExamSession_ExamBoard")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode
          ' The switch has only Case Else, so under ExecCode this field is shown in every
          ' ViewMode.
          Select Case Me.ViewMode
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblExamSession", "VATCode")>
  Public ReadOnly Property ExamSession_VATCode As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim l As LKExamSessionViewModel = ExamSession_ExamSessionLK
      ' As with the exam board, a missing lookup yields Guid.Empty rather than Nothing.
      If l Is Nothing Then Return Nothing
      Return l.VATCode
    End Get
  End Property
  Public ReadOnly Property ExamSession_VATCode_Label As String
    Get
      Dim l As String = ""
      If Not Me.UserGetLabelDsc("ExamSession_VATCode", l) Then l = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_VATCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_VATCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode
          Select Case Me.ViewMode
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Associates an Additional Information Form with your Exam Session
  ''' </summary>
  <VSEditor("tblExamSession", "AdditionalInformationForm")>
  Public ReadOnly Property ExamSession_AdditionalInformationForm As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim l As LKExamSessionViewModel = ExamSession_ExamSessionLK
      ' The nullable type lets a missing lookup return no value rather than an empty Guid, and
      ' View mode uses that to hide the field.
      If l Is Nothing Then Return Nothing
      Return l.AdditionalInformationForm
    End Get
  End Property
  Public ReadOnly Property ExamSession_AdditionalInformationForm_Label As String
    Get
      Dim l As String = ""
      If Not Me.UserGetLabelDsc("ExamSession_AdditionalInformationForm", l) Then l = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_AdditionalInformationForm_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_AdditionalInformationForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Only View mode hides a missing form. Every other ViewMode shows the field even
              ' when it has no value.
              If Not Me.ExamSession_AdditionalInformationForm.HasValue Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Gets the date that you will start accepting applications.
  ''' </summary>
  <VSEditor("tblExamSession", "OpenDate")>
  Public ReadOnly Property ExamSession_OpenDate As Date
    Get
      ' The string is converted to Date on return. This happens before the lookup is touched, so
      ' the designer needs no data.
      If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
      Dim l As LKExamSessionViewModel = ExamSession_ExamSessionLK
      ' Nothing converted to Date is Date.MinValue (1 Jan 0001). The visibility check compares
      ' against that same value, and the fallback format shows it as "01-Jan-01".
      If l Is Nothing Then Return Nothing
      Return l.OpenDate
    End Get
  End Property
  Public ReadOnly Property ExamSession_OpenDate_Formatted As String
    Get
      Dim l As String = ""
      ' The user-supplied format wins. Otherwise "dd-MMM-yy" is applied with the UI culture, so
      ' the month abbreviation follows the UI language. For example, 1 Jan 2000 in an English UI
      ' culture gives "01-Jan-00".
      If Not Me.UserGetFormattedValue("ExamSession_OpenDate", l) Then l = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSession_OpenDate)
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_OpenDate_Label As String
    Get
      Dim l As String = ""
      If Not Me.UserGetLabelDsc("ExamSession_OpenDate", l) Then l = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_OpenDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_OpenDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' In View mode a date equal to Date.MinValue is hidden. That covers both an
              ' unloaded exam session and an unset date. Other modes show it anyway.
              If Me.ExamSession_OpenDate = Nothing Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Gets the date that you will stop accepting applications.
  ''' </summary>
  <VSEditor("tblExamSession", "CloseDate")>
  Public ReadOnly Property ExamSession_CloseDate As Date
    Get
      If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
      Dim l As LKExamSessionViewModel = ExamSession_ExamSessionLK
      If l Is Nothing Then Return Nothing
      Return l.CloseDate
    End Get
  End Property
  Public ReadOnly Property ExamSession_CloseDate_Formatted As String
    Get
      Dim l As String = ""
      ' Same fallback as the open date, for example 31 Mar 2000 gives "31-Mar-00" in an English
      ' UI culture.
      If Not Me.UserGetFormattedValue("ExamSession_CloseDate", l) Then l = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSession_CloseDate)
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_CloseDate_Label As String
    Get
      Dim l As String = ""
      If Not Me.UserGetLabelDsc("ExamSession_CloseDate", l) Then l = XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_CloseDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_CloseDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Same rule as the open date. In View mode an unset or unloaded close date is
              ' hidden.
              If Me.ExamSession_CloseDate = Nothing Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblExamSession", "RequestSubject")>
  Public ReadOnly Property ExamSession_RequestSubject As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim l As LKExamSessionViewModel = ExamSession_ExamSessionLK
      ' Nothing converted to Boolean is False, so an unloaded exam session reads as this option
      ' being off. The same holds for every Boolean field below.
      If l Is Nothing Then Return Nothing
      Return l.RequestSubject
    End Get
  End Property
  Public ReadOnly Property ExamSession_RequestSubject_Label As String
    Get
      Dim l As String = ""
      If Not Me.UserGetLabelDsc("ExamSession_RequestSubject", l) Then l = XperiosLanguage.GetLanguageString("RequestSubject", "Request Subject")
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_RequestSubject_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_RequestSubject")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode
          Select Case Me.ViewMode
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblExamSession", "RequestGrade")>
  Public ReadOnly Property ExamSession_RequestGrade As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim l As LKExamSessionViewModel = ExamSession_ExamSessionLK
      If l Is Nothing Then Return Nothing
      Return l.RequestGrade
    End Get
  End Property
  Public ReadOnly Property ExamSession_RequestGrade_Label As String
    Get
      Dim l As String = ""
      If Not Me.UserGetLabelDsc("ExamSession_RequestGrade", l) Then l = XperiosLanguage.GetLanguageString("RequestGrade", "Request Grade")
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_RequestGrade_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_RequestGrade")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode
          Select Case Me.ViewMode
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblExamSession", "RequestTimeSlot")>
  Public ReadOnly Property ExamSession_RequestTimeSlot As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim l As LKExamSessionViewModel = ExamSession_ExamSessionLK
      If l Is Nothing Then Return Nothing
      Return l.RequestTimeSlot
    End Get
  End Property
  Public ReadOnly Property ExamSession_RequestTimeSlot_Label As String
    Get
      Dim l As String = ""
      If Not Me.UserGetLabelDsc("ExamSession_RequestTimeSlot", l) Then l = XperiosLanguage.GetLanguageString("RequestTimeSlot", "Request Time Slot")
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_RequestTimeSlot_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_RequestTimeSlot")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode
          Select Case Me.ViewMode
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblExamSession", "RequestUnavailableDates")>
  Public ReadOnly Property ExamSession_RequestUnavailableDates As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim l As LKExamSessionViewModel = ExamSession_ExamSessionLK
      If l Is Nothing Then Return Nothing
      Return l.RequestUnavailableDates
    End Get
  End Property
  Public ReadOnly Property ExamSession_RequestUnavailableDates_Label As String
    Get
      Dim l As String = ""
      If Not Me.UserGetLabelDsc("ExamSession_RequestUnavailableDates", l) Then l = XperiosLanguage.GetLanguageString("RequestUnavailableDates", "Request Unavailable Dates")
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_RequestUnavailableDates_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_RequestUnavailableDates")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode
          Select Case Me.ViewMode
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblExamSession", "RequestTeacherPermission")>
  Public ReadOnly Property ExamSession_RequestTeacherPermission As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim l As LKExamSessionViewModel = ExamSession_ExamSessionLK
      If l Is Nothing Then Return Nothing
      Return l.RequestTeacherPermission
    End Get
  End Property
  Public ReadOnly Property ExamSession_RequestTeacherPermission_Label As String
    Get
      Dim l As String = ""
      If Not Me.UserGetLabelDsc("ExamSession_RequestTeacherPermission", l) Then l = XperiosLanguage.GetLanguageString("RequestTeacherPermission", "Request Teacher Permission")
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_RequestTeacherPermission_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_RequestTeacherPermission")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode
          Select Case Me.ViewMode
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblExamSession", "RequestPrerequisite")>
  Public ReadOnly Property ExamSession_RequestPrerequisite As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim l As LKExamSessionViewModel = ExamSession_ExamSessionLK
      If l Is Nothing Then Return Nothing
      Return l.RequestPrerequisite
    End Get
  End Property
  Public ReadOnly Property ExamSession_RequestPrerequisite_Label As String
    Get
      Dim l As String = ""
      If Not Me.UserGetLabelDsc("ExamSession_RequestPrerequisite", l) Then l = XperiosLanguage.GetLanguageString("RequestPrerequisite", "Request Prerequisite")
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_RequestPrerequisite_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_RequestPrerequisite")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode
          Select Case Me.ViewMode
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblExamSession", "PrerequisiteQuestion", MaxLength:=1000)>
  Public ReadOnly Property ExamSession_PrerequisiteQuestion As String
    Get
      ' The placeholder text lets the designer show a non-empty value without a lookup.
      If Bootstrapper.IsDesignMode Then Return "(PrerequisiteQuestion Value)"
      Dim l As LKExamSessionViewModel = ExamSession_ExamSessionLK
      ' A missing lookup returns Nothing here, not "". The View mode check still treats both as
      ' empty.
      If l Is Nothing Then Return Nothing
      Return l.PrerequisiteQuestion
    End Get
  End Property
  Public ReadOnly Property ExamSession_PrerequisiteQuestion_Label As String
    Get
      Dim l As String = ""
      If Not Me.UserGetLabelDsc("ExamSession_PrerequisiteQuestion", l) Then l = XperiosLanguage.GetLanguageString("PrerequisiteQuestion", "Prerequisite Question")
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_PrerequisiteQuestion_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_PrerequisiteQuestion")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' VB string equality treats Nothing as equal to "", so the question is hidden in
              ' View mode both when it is empty and when the exam session lookup is not loaded.
              If Me.ExamSession_PrerequisiteQuestion = "" Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblExamSession", "RequestPrerequisiteDate")>
  Public ReadOnly Property ExamSession_RequestPrerequisiteDate As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim l As LKExamSessionViewModel = ExamSession_ExamSessionLK
      If l Is Nothing Then Return Nothing
      Return l.RequestPrerequisiteDate
    End Get
  End Property
  Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Label As String
    Get
      Dim l As String = ""
      If Not Me.UserGetLabelDsc("ExamSession_RequestPrerequisiteDate", l) Then l = XperiosLanguage.GetLanguageString("RequestPrerequisiteDate", "Request Prerequisite Date")
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_RequestPrerequisiteDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode
          Select Case Me.ViewMode
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property


  <VSEditor("tblExamSession", "ImageExists")>
  Public ReadOnly Property ExamSession_ImageExists As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim l As LKExamSessionViewModel = ExamSession_ExamSessionLK
      ' An unloaded lookup reports no image, the same as design mode.
      If l Is Nothing Then Return Nothing
      Return l.ImageExists
    End Get
  End Property
  Public ReadOnly Property ExamSession_ImageExists_Label As String
    Get
      Dim l As String = ""
      If Not Me.UserGetLabelDsc("ExamSession_ImageExists", l) Then l = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_ImageExists_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_ImageExists")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode
          Select Case Me.ViewMode
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblExamSession", "Tags", MaxLength:=4000)>
  Public ReadOnly Property ExamSession_Tags As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
      Dim l As LKExamSessionViewModel = ExamSession_ExamSessionLK
      If l Is Nothing Then Return Nothing
      Return l.Tags
    End Get
  End Property
  Public ReadOnly Property ExamSession_Tags_Label As String
    Get
      Dim l As String = ""
      If Not Me.UserGetLabelDsc("ExamSession_Tags", l) Then l = XperiosLanguage.GetLanguageString("Tags", "Tags")
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_Tags_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_Tags")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' As with the prerequisite question, Nothing and "" both hide the tags in View
              ' mode.
              If Me.ExamSession_Tags = "" Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblExamSession", "Archive")>
  Public ReadOnly Property ExamSession_Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim l As LKExamSessionViewModel = ExamSession_ExamSessionLK
      If l Is Nothing Then Return Nothing
      ' An unloaded exam session reads as not archived.
      Return l.Archive
    End Get
  End Property
  Public ReadOnly Property ExamSession_Archive_Label As String
    Get
      Dim l As String = ""
      If Not Me.UserGetLabelDsc("ExamSession_Archive", l) Then l = XperiosLanguage.GetLanguageString("Archive", "Archive")
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSession_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode
          Select Case Me.ViewMode
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

#End Region

  ''' <summary>
  ''' The getter never waits for a grade to load. It returns whatever is cached now, which may
  ''' still be Nothing or the previous grade, and the background load started here fills the cache
  ''' later.
  ''' </summary>
  Public Property ExamSessionGrade_ExamSessionGradeLK As LKExamSessionGradeViewModel
    Get
      ' ExamSessionGrade being Nothing means no grade is selected. The cache is reset below
      ' rather than loaded.
      If Me.ExamSessionGrade <> Nothing Then
        ' A load starts when nothing is cached or when the cached grade's ID no longer matches
        ' ExamSessionGrade. Each read in that state starts another load until the cache catches
        ' up.
        If Me.m_ExamSessionGrade_ExamSessionGradeLK Is Nothing OrElse Me.m_ExamSessionGrade_ExamSessionGradeLK.ID <> Me.ExamSessionGrade Then
          '' Changed and need to replace, run it on a seperate thread because it has the potential to block
          '' the UI thread, and we dont wanna be doing that!
          System.Threading.Tasks.Task.Run(
            Function() As Task
              ' Task.Run unwraps the Task returned by the lambda. Nothing in this getter awaits
              ' it, so the return on the next line does not see its result.
              Return Me.EnsureExamSessionGrade_ExamSessionGradeLKLoadedAsync()
            End Function)
        End If
      Else
        '' Null value (none selected)
        Me.m_ExamSessionGrade_ExamSessionGradeLK = Nothing
      End If
      Return Me.m_ExamSessionGrade_ExamSessionGradeLK
    End Get
    Set(value As LKExamSessionGradeViewModel)
      ' Assigning Nothing only clears the cache. ExamSessionGrade keeps its old ID, and nothing
      ' is marked modified.
      Me.m_ExamSessionGrade_ExamSessionGradeLK = value
      ' ExamSessionGrade is rewritten and a modified flag set only when a non-null grade with a
      ' different ID is assigned. Assigning the same grade again changes nothing.
      If Me.m_ExamSessionGrade_ExamSessionGradeLK IsNot Nothing AndAlso Me.ExamSessionGrade <> Me.m_ExamSessionGrade_ExamSessionGradeLK.ID Then
        '' They have changed the [ExamSessionGrade_ExamSessionGradeLK] that we point to, which means
        '' this object should no longer point to the old one, so we just update the ID value replacing the old value.
        Me.ExamSessionGrade = Me.m_ExamSessionGrade_ExamSessionGradeLK.ID

        '' As the ID value has been changed, this object is now considered modified.
        If Me.Attached Then
          '' This object is attached so set the Modified flag on the collection.
          Me.ParentCollection.Modified = True
        Else
          '' This object isn't attached, so set the modified flag on this object.
          Me.Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property ExamSessionGrade_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
      ' Reading through the lookup getter can start a background load, so this may return
      ' Nothing on the first read and the name on a later one.
      Dim l As LKExamSessionGradeViewModel = ExamSessionGrade_ExamSessionGradeLK
      If l Is Nothing Then Return Nothing
      Return l.DisplayName
    End Get
  End Property

  <VSEditor("tblExamSessionGrade", "ExamSession")>
  Public ReadOnly Property ExamSessionGrade_ExamSession As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim l As LKExamSessionGradeViewModel = ExamSessionGrade_ExamSessionGradeLK
      ' A missing grade lookup yields Guid.Empty. Design mode returns the same value.
      If l Is Nothing Then Return Nothing
      Return l.ExamSession
    End Get
  End Property
  Public ReadOnly Property ExamSessionGrade_ExamSession_Label As String
    Get
      Dim l As String = ""
      ' The grade's exam session label falls back to the shared "ExamSession" translation key.
      If Not Me.UserGetLabelDsc("ExamSessionGrade_ExamSession", l) Then l = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
      Return l
    End Get
  End Property
  Public ReadOnly Property ExamSessionGrade_ExamSession_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionGrade_ExamSession")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidde : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ExecCode
          Select Case Me.ViewMode
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property


End Class
