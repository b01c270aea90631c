Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel
    ''' <summary>
    ''' This is one of four exemption flags. Each one reads its own column and has its own override
    ''' keys. This class does not combine them.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreeIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.FreeIfPupilInCentreTuition
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_FreeIfPupilInCentreTuition), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("FreeIfPupilInCentreTuition", "Free If Pupil In Centre Tuition")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_FreeIfPupilInCentreTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityRate", "FreeIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.FreeIfPupilInDirectSchoolTuition
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_FreeIfPupilInDirectSchoolTuition), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("FreeIfPupilInDirectSchoolTuition", "Free If Pupil In Direct School Tuition")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_FreeIfPupilInDirectSchoolTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityRate", "FreeIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.FreeIfPupilInIndirectSchoolTuition
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_FreeIfPupilInIndirectSchoolTuition), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("FreeIfPupilInIndirectSchoolTuition", "Free If Pupil In Indirect School Tuition")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_FreeIfPupilInIndirectSchoolTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityRate", "FreeIfPupilInGroup")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.FreeIfPupilInGroup
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_FreeIfPupilInGroup), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("FreeIfPupilInGroup", "Free If Pupil In Group")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_FreeIfPupilInGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

End Class
