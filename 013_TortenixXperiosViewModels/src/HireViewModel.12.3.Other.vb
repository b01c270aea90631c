Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
  ' ActivityRate_FreeIfPupilInCentreTuition Properties for ViewModelField
  Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Label As String
    Get
      Dim result As String = ""
      ' UserGetLabelDsc fills result and returns True when a user-defined label exists for this
      ' field name. Otherwise the language string is looked up by key, with the English text
      ' passed alongside it.
      If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInCentreTuition", result) Then result = XperiosLanguage.GetLanguageString("FreeIfPupilInCentreTuition", "Free If Pupil In Centre Tuition")

      Return result
    End Get
  End Property
  Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Visible As Boolean
    Get
      ' Hide and Show are absolute user settings. Smart has no per-mode rule for this flag, so
      ' it always shows; the other activity rate flags behave the same way.
      Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInCentreTuition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
          End Select
          Return True

      End Select

      ' Reached only for a visibility value other than Hide, Show or Smart.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets ActivityRate_FreeIfPupilInDirectSchoolTuition
  ''' </summary>
  <VSEditor("tblActivityRate", "FreeIfPupilInDirectSchoolTuition")>
  Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition As Boolean
    Get
      ' In the designer a fixed False is returned without touching the rate lookup.
      If Bootstrapper.IsDesignMode Then _
        Return False
      ' The lookup is read once into a local so the null test and the member read use the same
      ' instance.
      Dim lk As LKActivityRateViewModel = ActivityRate_ActivityRateLK
      If lk Is Nothing Then
        ' With no rate lookup loaded every flag reads False, which cannot be told apart from a
        ' rate whose flag is genuinely False.
        Return False

      End If

      Return lk.FreeIfPupilInDirectSchoolTuition
    End Get
  End Property

  Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInDirectSchoolTuition", result) Then result = XperiosLanguage.GetLanguageString("FreeIfPupilInDirectSchoolTuition", "Free If Pupil In Direct School Tuition")

      Return result
    End Get
  End Property
  Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInDirectSchoolTuition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
          End Select
          Return True

      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets ActivityRate_FreeIfPupilInIndirectSchoolTuition
  ''' </summary>
  <VSEditor("tblActivityRate", "FreeIfPupilInIndirectSchoolTuition")>
  Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition As Boolean
    Get
      If Bootstrapper.IsDesignMode Then _
        Return False
      Dim lk As LKActivityRateViewModel = ActivityRate_ActivityRateLK
      If lk Is Nothing Then
        Return False

      End If

      Return lk.FreeIfPupilInIndirectSchoolTuition
    End Get
  End Property

  Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInIndirectSchoolTuition", result) Then result = XperiosLanguage.GetLanguageString("FreeIfPupilInIndirectSchoolTuition", "Free If Pupil In Indirect School Tuition")

      Return result
    End Get
  End Property
  Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInIndirectSchoolTuition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
          End Select
          Return True

      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets ActivityRate_FreeIfPupilInGroup
  ''' </summary>
  <VSEditor("tblActivityRate", "FreeIfPupilInGroup")>
  Public ReadOnly Property ActivityRate_FreeIfPupilInGroup As Boolean
    Get
      If Bootstrapper.IsDesignMode Then _
        Return False
      Dim lk As LKActivityRateViewModel = ActivityRate_ActivityRateLK
      If lk Is Nothing Then
        Return False

      End If

      Return lk.FreeIfPupilInGroup
    End Get
  End Property

  Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInGroup", result) Then result = XperiosLanguage.GetLanguageString("FreeIfPupilInGroup", "Free If Pupil In Group")

      Return result
    End Get
  End Property
  Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInGroup")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
          End Select
          Return True

      End Select

      Return False
    End Get
  End Property


End Class
