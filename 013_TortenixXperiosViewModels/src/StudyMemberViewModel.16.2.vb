Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class StudyMemberViewModel
  Inherits PupilActivityViewModel
  Implements ITaskPanelViewModel


#Region "ConsentDate6"
      Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
          Get
              ' A user setting of NoVisible or Visible decides outright. Dynamic shows the field
              ' unless the view is in NoData mode and the value is absent. Any other setting
              ' hides it.
              Select Case UserCodeCheckVisibility("PupilID_ConsentDate6")
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
                      Return False
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                      If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.NoData Then
                          ' In NoData mode the field is hidden when no consent date is set.
                          If PupilID_ConsentDate6 Is Nothing Then Return False Else Return True
                      Else
                          Return True
                      End If
                  Case Else
                      Return False
              End Select
          End Get
      End Property
#End Region

#Region "ConsentGiven1"

  <VSEditor("tblPupil", "ConsentGiven1")>
  Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
    Get
      ' In design mode every consent flag reads False, so the designer needs no pupil.
      If Bootstrapper.IsDesignMode Then Return False

      Dim tmpLK As LKPupilViewModel = Me.PupilID_PupilLK
      ' A missing pupil lookup reads as False, so False does not distinguish "no pupil" from
      ' "not consented".
      If tmpLK Is Nothing Then Return False

      Return tmpLK.ConsentGiven1

    End Get
  End Property

  Public ReadOnly Property PupilID_ConsentGiven1_Label As String
    Get
      Dim outStr As String = ""
      ' A user-defined label takes precedence. Otherwise the label comes from the language
      ' strings for the key.
      If UserGetLabelDsc("PupilID_ConsentGiven1", outStr) = False Then
        outStr = XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
      End If
      Return outStr
    End Get
  End Property

  Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
    Get
      ' Consent flags have no empty state, so Dynamic always shows them. Only NoVisible or an
      ' unlisted setting hides them.
      Select Case UserCodeCheckVisibility("PupilID_ConsentGiven1")
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
          Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
          Dim tmp = Me.ViewMode
          Return True
      End Select

      ' Reached for any setting not matched above, which hides the field.
      Return False
    End Get
  End Property
#End Region

#Region "ConsentGiven2"

  <VSEditor("tblPupil", "ConsentGiven2")>
  Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False

      Dim tmpLK As LKPupilViewModel = Me.PupilID_PupilLK
      If tmpLK Is Nothing Then Return False

      Return tmpLK.ConsentGiven2

    End Get
  End Property

  Public ReadOnly Property PupilID_ConsentGiven2_Label As String
    Get
      Dim outStr As String = ""
      If UserGetLabelDsc("PupilID_ConsentGiven2", outStr) = False Then
        outStr = XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
      End If
      Return outStr
    End Get
  End Property

  Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
    Get
      ' Same rule as ConsentGiven1: Dynamic always shows the flag.
      Select Case UserCodeCheckVisibility("PupilID_ConsentGiven2")
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
          Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
          Dim tmp = Me.ViewMode
          Return True
      End Select

      Return False
    End Get
  End Property
#End Region

#Region "ConsentGiven3"

  <VSEditor("tblPupil", "ConsentGiven3")>
  Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False

      Dim tmpLK As LKPupilViewModel = Me.PupilID_PupilLK
      If tmpLK Is Nothing Then Return False

      Return tmpLK.ConsentGiven3

    End Get
  End Property

  Public ReadOnly Property PupilID_ConsentGiven3_Label As String
    Get
      Dim outStr As String = ""
      If UserGetLabelDsc("PupilID_ConsentGiven3", outStr) = False Then
        outStr = XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
      End If
      Return outStr
    End Get
  End Property

  Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
    Get
      ' Same rule as ConsentGiven1: Dynamic always shows the flag.
      Select Case UserCodeCheckVisibility("PupilID_ConsentGiven3")
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
          Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
          Dim tmp = Me.ViewMode
          Return True
      End Select

      Return False
    End Get
  End Property
#End Region

#Region "ConsentGiven4"

  <VSEditor("tblPupil", "ConsentGiven4")>
  Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False

      Dim tmpLK As LKPupilViewModel = Me.PupilID_PupilLK
      If tmpLK Is Nothing Then Return False

      Return tmpLK.ConsentGiven4

    End Get
  End Property

  Public ReadOnly Property PupilID_ConsentGiven4_Label As String
    Get
      Dim outStr As String = ""
      If UserGetLabelDsc("PupilID_ConsentGiven4", outStr) = False Then
        outStr = XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
      End If
      Return outStr
    End Get
  End Property

  Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
    Get
      ' Same rule as ConsentGiven1: Dynamic always shows the flag.
      Select Case UserCodeCheckVisibility("PupilID_ConsentGiven4")
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
          Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
          Dim tmp = Me.ViewMode
          Return True
      End Select

      Return False
    End Get
  End Property
#End Region

#Region "ConsentGiven5"

  <VSEditor("tblPupil", "ConsentGiven5")>
  Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False

      Dim tmpLK As LKPupilViewModel = Me.PupilID_PupilLK
      If tmpLK Is Nothing Then Return False

      Return tmpLK.ConsentGiven5

    End Get
  End Property

  Public ReadOnly Property PupilID_ConsentGiven5_Label As String
    Get
      Dim outStr As String = ""
      If UserGetLabelDsc("PupilID_ConsentGiven5", outStr) = False Then
        outStr = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
      End If
      Return outStr
    End Get
  End Property

  Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
    Get
      ' Same rule as ConsentGiven1: Dynamic always shows the flag.
      Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
          Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
          Dim tmp = Me.ViewMode
          Return True
      End Select

      Return False
    End Get
  End Property
#End Region

#Region "ConsentGiven6"

  <VSEditor("tblPupil", "ConsentGiven6")>
  Public ReadOnly Property PupilID_ConsentGiven6 As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False

      Dim tmpLK As LKPupilViewModel = Me.PupilID_PupilLK
      If tmpLK Is Nothing Then Return False

      Return tmpLK.ConsentGiven6

    End Get
  End Property

  Public ReadOnly Property PupilID_ConsentGiven6_Label As String
    Get
      Dim outStr As String = ""
      If UserGetLabelDsc("PupilID_ConsentGiven6", outStr) = False Then
        outStr = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
      End If
      Return outStr
    End Get
  End Property

  Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
    Get
      ' Same rule as ConsentGiven1: Dynamic always shows the flag.
      Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
          Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
          Dim tmp = Me.ViewMode
          Return True
      End Select

      Return False
    End Get
  End Property
#End Region

#Region "StudyLK"
      Public Property Study_StudyLK As LKStudyViewModel
          Get
              ' The parent study is used directly only when the parent is exactly
              ' StudyViewModel. The type test is by equality, so a subclass of it falls through
              ' to the lookup below. In this branch Me.Study is not consulted and the cached
              ' lookup is left untouched.
              If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.[GetType]() Is GetType(StudyViewModel) Then
                  Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, StudyViewModel).LKStudyViewModel

              ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.StudyLK Is Nothing Then
                  Return Nothing
              ElseIf Me.ParentCollection Is Nothing AndAlso Me.StudyLK Is Nothing Then
                  Return Nothing
              End If

              ' The cached lookup is reused while its ID still matches Me.Study. Changing Study
              ' therefore forces a fresh linear search on the next read.
              If m_Study_StudyLK Is Nothing OrElse m_Study_StudyLK.ID <> Me.Study Then
                  If Me.ParentCollection IsNot Nothing Then
                      ' The search stops at the first item whose ID matches, so with duplicate
                      ' IDs the earlier item wins.
                      For Each item In Me.ParentCollection.StudyLK
                          If item.ID = Me.Study Then
                              m_Study_StudyLK = item
                              Exit For
                          End If
                      Next
                  Else
                      ' This is the same search run against this member's own list, used only
                      ' when the member is not inside a collection.
                      For Each item In Me.StudyLK
                          If item.ID = Me.Study Then
                              m_Study_StudyLK = item
                              Exit For
                          End If
                      Next

                  End If
              End If

              Return m_Study_StudyLK


          End Get

          Set(value As LKStudyViewModel)
              ' Assigning Nothing clears the cache but leaves Study unchanged, and no modified
              ' flag is raised.
              m_Study_StudyLK = value
              If m_Study_StudyLK IsNot Nothing Then
                  ' Only a real change of ID updates Study and raises a modified flag.
                  ' Reassigning the same study changes nothing else.
                  If Me.Study <> m_Study_StudyLK.ID Then
                      Me.Study = m_Study_StudyLK.ID
                      ' An attached member reports the change through its parent collection; a
                      ' detached one flags itself.
                      If Me.Attached Then
                          Me.ParentCollection.Modified = True
                      Else
                          Me.Modified = True
                      End If
                  End If
              End If
          End Set
      End Property

      Public ReadOnly Property Study_DisplayName As String
          Get
              ' Design-mode placeholders let the designer show the field without a loaded study.
              If Bootstrapper.IsDesignMode Then Return "(DisplayName)"

              Dim tmpLK As LKStudyViewModel = Me.Study_StudyLK
              ' With no resolvable study the display name is Nothing.
              If tmpLK Is Nothing Then Return Nothing

              Return tmpLK.DisplayName

          End Get
      End Property
#End Region

#Region "StudyDsc"

      <VSEditor("tblStudy", "StudyDsc", MaxLength:=50)>
      Public ReadOnly Property Study_StudyDsc As String
          Get
              If Bootstrapper.IsDesignMode Then Return "(StudyDsc Value)"

              Dim tmpLK As LKStudyViewModel = Me.Study_StudyLK
              ' With no resolvable study the description is Nothing.
              If tmpLK Is Nothing Then Return Nothing

              Return tmpLK.StudyDsc

          End Get
      End Property

      Public ReadOnly Property Study_StudyDsc_Label As String
          Get
              Dim outStr As String = ""
              If UserGetLabelDsc("Study_StudyDsc", outStr) = False Then
                  outStr = XperiosLanguage.GetLanguageString("StudyDsc", "Study")
              End If
              Return outStr
          End Get
      End Property

      Public ReadOnly Property Study_StudyDsc_Visible As Boolean
          Get
              Select Case UserCodeCheckVisibility("Study_StudyDsc")
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
                      Return False
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                      If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.NoData Then
                          ' In VB, comparing a string to "" is also true for Nothing. A missing
                          ' study and an empty description therefore both hide the field in
                          ' NoData mode.
                          If Me.Study_StudyDsc = "" Then Return False Else Return True
                      Else
                          Return True
                      End If
                  Case Else
                      Return False
              End Select
          End Get
      End Property
#End Region

#Region "StudyCode"

      <VSEditor("tblStudy", "StudyCode", MaxLength:=30)>
      Public ReadOnly Property Study_StudyCode As String
          Get
              If Bootstrapper.IsDesignMode Then Return "(StudyCode Value)"

              Dim tmpLK As LKStudyViewModel = Me.Study_StudyLK
              If tmpLK Is Nothing Then Return Nothing

              Return tmpLK.StudyCode

          End Get
      End Property

      Public ReadOnly Property Study_StudyCode_Label As String
          Get
              Dim outStr As String = ""
              If UserGetLabelDsc("Study_StudyCode", outStr) = False Then
                  outStr = XperiosLanguage.GetLanguageString("StudyCode", "Study Code")
              End If
              Return outStr
          End Get
      End Property

      Public ReadOnly Property Study_StudyCode_Visible As Boolean
          Get
              Select Case UserCodeCheckVisibility("Study_StudyCode")
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
                      Return False
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                      If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.NoData Then
                          ' As for the description, Nothing and "" both count as empty here.
                          If Me.Study_StudyCode = "" Then Return False Else Return True
                      Else
                          Return True
                      End If
                  Case Else
                      Return False
              End Select
          End Get
      End Property
#End Region

#Region "ServiceType"

      <VSEditor("tblStudy", "ServiceType")>
      Public ReadOnly Property Study_ServiceType As Guid
          Get
              If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

              Dim tmpLK As LKStudyViewModel = Me.Study_StudyLK
              ' Return Nothing in a Guid property yields the default Guid, not a null, so a
              ' missing study cannot be told apart from an unset service type.
              If tmpLK Is Nothing Then Return Nothing

              Return tmpLK.ServiceType

          End Get
      End Property

      Public ReadOnly Property Study_ServiceType_Label As String
          Get
              Dim outStr As String = ""
              If UserGetLabelDsc("Study_ServiceType", outStr) = False Then
                  outStr = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
              End If
              Return outStr
          End Get
      End Property

      Public ReadOnly Property Study_ServiceType_Visible As Boolean
          Get
              ' Dynamic always shows the service type, even when it holds the default Guid in
              ' NoData mode.
              Select Case UserCodeCheckVisibility("Study_ServiceType")
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
                      Return False
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                      Dim tmp = Me.ViewMode
                      Return True
              End Select

              Return False
          End Get
      End Property
#End Region

#Region "StartDate"

      <VSEditor("tblStudy", "StartDate")>
      Public ReadOnly Property Study_StartDate As Date
          Get
              If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

              Dim tmpLK As LKStudyViewModel = Me.Study_StudyLK
              ' Return Nothing in a Date property yields Date.MinValue (1 January 0001), not a
              ' null.
              If tmpLK Is Nothing Then Return Nothing

              Return tmpLK.StartDate

          End Get
      End Property

      Public ReadOnly Property Study_StartDate_Formatted As String
          Get
              Dim outStr As String = ""
              ' A user-supplied formatted value takes precedence over the default format below.
              If UserGetFormattedValue("Study_StartDate", outStr) = False Then
                  ' The value is formatted with the UI culture rather than CurrentCulture, so
                  ' month names follow the interface language. For example, 5 March 2024 gives
                  ' "05-Mar-24" under an English UI culture. When no study resolves,
                  ' Date.MinValue formats as "01-Jan-01".
                  outStr = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Study_StartDate)
              End If
              Return outStr
          End Get
      End Property

      Public ReadOnly Property Study_StartDate_Label As String
          Get
              Dim outStr As String = ""
              If UserGetLabelDsc("Study_StartDate", outStr) = False Then
                  outStr = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
              End If
              Return outStr
          End Get
      End Property

      Public ReadOnly Property Study_StartDate_Visible As Boolean
          Get
              Select Case UserCodeCheckVisibility("Study_StartDate")
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
                      Return False
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                      If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.NoData Then
                          ' Comparing a Date to Nothing tests against Date.MinValue. A missing
                          ' study or an unset date therefore hides the field in NoData mode.
                          If Me.Study_StartDate = Nothing Then Return False Else Return True
                      Else
                          Return True
                      End If
                  Case Else
                      Return False
              End Select
          End Get
      End Property
#End Region

#Region "EndDate"

      <VSEditor("tblStudy", "EndDate")>
      Public ReadOnly Property Study_EndDate As Date
          Get
              If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

              Dim tmpLK As LKStudyViewModel = Me.Study_StudyLK
              ' A missing study yields Date.MinValue here as well.
              If tmpLK Is Nothing Then Return Nothing

              Return tmpLK.EndDate

          End Get
      End Property

      Public ReadOnly Property Study_EndDate_Formatted As String
          Get
              Dim outStr As String = ""
              If UserGetFormattedValue("Study_EndDate", outStr) = False Then
                  ' This uses the same UI-culture dd-MMM-yy format as the start date; the
                  ' two-digit year drops the century.
                  outStr = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Study_EndDate)
              End If
              Return outStr
          End Get
      End Property

      Public ReadOnly Property Study_EndDate_Label As String
          Get
              Dim outStr As String = ""
              If UserGetLabelDsc("Study_EndDate", outStr) = False Then
                  outStr = XperiosLanguage.GetLanguageString("EndDate", "End Date")
              End If
              Return outStr
          End Get
      End Property

      Public ReadOnly Property Study_EndDate_Visible As Boolean
          Get
              Select Case UserCodeCheckVisibility("Study_EndDate")
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
                      Return False
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                      If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.NoData Then
                          ' As for the start date, Date.MinValue counts as no value.
                          If Me.Study_EndDate = Nothing Then Return False Else Return True
                      Else
                          Return True
                      End If
                  Case Else
                      Return False
              End Select
          End Get
      End Property
#End Region

#Region "AcademicYear"

      <VSEditor("tblStudy", "AcademicYear")>
      Public ReadOnly Property Study_AcademicYear As Guid
          Get
              If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

              Dim tmpLK As LKStudyViewModel = Me.Study_StudyLK
              ' A missing study yields the default Guid for the academic year.
              If tmpLK Is Nothing Then Return Nothing

              Return tmpLK.AcademicYear

          End Get
      End Property

      Public ReadOnly Property Study_AcademicYear_Label As String
          Get
              Dim outStr As String = ""
              If UserGetLabelDsc("Study_AcademicYear", outStr) = False Then
                  outStr = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
              End If
              Return outStr
          End Get
      End Property

      Public ReadOnly Property Study_AcademicYear_Visible As Boolean
          Get
              Select Case UserCodeCheckVisibility("Study_AcademicYear")
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
                      Return False
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                      ' Dynamic always shows the academic year, whatever its value.
                      Dim tmp = Me.ViewMode
                      Return True
              End Select

              Return False
          End Get
      End Property
#End Region

#Region "Instructions"

      <VSEditor("tblStudy", "Instructions", MaxLength:=10000)>
      Public ReadOnly Property Study_Instructions As String
          Get
              If Bootstrapper.IsDesignMode Then Return "(Instructions Value)"

              Dim tmpLK As LKStudyViewModel = Me.Study_StudyLK
              ' With no resolvable study the instructions are Nothing, which the visibility rule
              ' below treats as empty.
              If tmpLK Is Nothing Then Return Nothing

              Return tmpLK.Instructions

          End Get
      End Property

      Public ReadOnly Property Study_Instructions_Label As String
          Get
              Dim outStr As String = ""
              If UserGetLabelDsc("Study_Instructions", outStr) = False Then
                  outStr = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
              End If
              Return outStr
          End Get
      End Property

      Public ReadOnly Property Study_Instructions_Visible As Boolean
          Get
              Select Case UserCodeCheckVisibility("Study_Instructions")
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
                      Return False
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                      If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.NoData Then
                          ' Nothing and "" both count as empty, so blank instructions are hidden
                          ' in NoData mode.
                          If Me.Study_Instructions = "" Then Return False Else Return True
                      Else
                          Return True
                      End If
                  Case Else
                      Return False
              End Select
          End Get
      End Property
#End Region

#Region "StudyStatus"

      <VSEditor("tblStudy", "StudyStatus", MaxLength:=1)>
      Public ReadOnly Property Study_StudyStatus As String
          Get
              ' Design mode shows the Live code so the formatted text has something to display.
              If Bootstrapper.IsDesignMode Then Return "L"

              Dim tmpLK As LKStudyViewModel = Me.Study_StudyLK
              If tmpLK Is Nothing Then Return Nothing

              Return tmpLK.StudyStatus

          End Get
      End Property

      Public ReadOnly Property Study_StudyStatus_Formatted As String
          Get
              Dim outStr As String = ""
              ' A user-supplied formatted value replaces the built-in status mapping entirely.
              If UserGetFormattedValue("Study_StudyStatus", outStr) = False Then
                  ' Only the codes L and P map to text. Nothing and any other code show as an
                  ' empty string.
                  If Me.Study_StudyStatus Is Nothing Then
                      outStr = ""
                  Else
                      Select Case Me.Study_StudyStatus
                          Case "L"
                              outStr = "Live"
                          Case "P"
                              outStr = "Pending"
                          Case Else
                              outStr = ""
                      End Select
                  End If
              End If
              Return outStr
          End Get
      End Property

      Public ReadOnly Property Study_StudyStatus_Label As String
          Get
              Dim outStr As String = ""
              If UserGetLabelDsc("Study_StudyStatus", outStr) = False Then
                  outStr = XperiosLanguage.GetLanguageString("StudyStatus", "Study Status")
              End If
              Return outStr
          End Get
      End Property

      Public ReadOnly Property Study_StudyStatus_Visible As Boolean
          Get
              Select Case UserCodeCheckVisibility("Study_StudyStatus")
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
                      Return False
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                      If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.NoData Then
                          ' Nothing and "" both count as empty here. An unrecognised code is not
                          ' empty, so the field stays visible even though its formatted text is
                          ' blank.
                          If Me.Study_StudyStatus = "" Then Return False Else Return True
                      Else
                          Return True
                      End If
                  Case Else
                      Return False
              End Select
          End Get
      End Property

      ''' <summary>
      ''' Visibility of the Live option does not depend on the current status; Dynamic always
      ''' shows it.
      ''' </summary>
      Public ReadOnly Property Study_StudyStatus_Live_Visible As Boolean
          Get
              Select Case UserCodeCheckVisibility("Study_StudyStatus_Live")
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
                      Return False
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                      Return True
              End Select

              Return False
          End Get
      End Property

      ''' <summary>
      ''' Visibility of the Pending option does not depend on the current status; Dynamic always
      ''' shows it.
      ''' </summary>
      Public ReadOnly Property Study_StudyStatus_Pending_Visible As Boolean
          Get
              Select Case UserCodeCheckVisibility("Study_StudyStatus_Pending")
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
                      Return False
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                      Return True
              End Select

              Return False
          End Get
      End Property
#End Region

#Region "VATCode"

      <VSEditor("tblStudy", "VATCode")>
      Public ReadOnly Property Study_VATCode As Guid
          Get
              If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

              Dim tmpLK As LKStudyViewModel = Me.Study_StudyLK
              ' A missing study yields the default Guid for the VAT code.
              If tmpLK Is Nothing Then Return Nothing

              Return tmpLK.VATCode

          End Get
      End Property

      Public ReadOnly Property Study_VATCode_Label As String
          Get
              Dim outStr As String = ""
              If UserGetLabelDsc("Study_VATCode", outStr) = False Then
                  outStr = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
              End If
              Return outStr
          End Get
      End Property

      Public ReadOnly Property Study_VATCode_Visible As Boolean
          Get
              Select Case UserCodeCheckVisibility("Study_VATCode")
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoVisible
                      Return False
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                      ' Dynamic always shows the VAT code, whatever its value.
                      Dim tmp = Me.ViewMode
                      Return True
              End Select

              Return False
          End Get
      End Property
#End Region

#Region "PaymentDueBy"

      <VSEditor("tblStudy", "PaymentDueBy")>
      Public ReadOnly Property Study_PaymentDueBy As Date
          Get
              If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

              Dim tmpLK As LKStudyViewModel = Me.Study_StudyLK
              ' A missing study yields Date.MinValue for the payment due date.
              If tmpLK Is Nothing Then Return Nothing

              Return tmpLK.PaymentDueBy

          End Get
      End Property

      Public ReadOnly Property Study_PaymentDueBy_Formatted As String
          Get
              Dim outStr As String = ""
              If UserGetFormattedValue("Study_PaymentDueBy", outStr) = False Then
                  ' This uses the same UI-culture dd-MMM-yy format as the other dates. With no
                  ' resolved study it also shows "01-Jan-01" under an English UI culture.
                  outStr = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Study_PaymentDueBy)
              End If
              Return outStr
          End Get
      End Property

      Public ReadOnly Property Study_PaymentDueBy_Label As String
          Get
              Dim outStr As String = ""
              If UserGetLabelDsc("Study_PaymentDueBy", outStr) = False Then
                  outStr = XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
              End If
              Return outStr
          End Get
      End Property
#End Region


  End Class
