Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel

Partial Public Class ApplicationLineViewModel
    ''' <summary>
    ''' The FreeIfPupilIn* flags below follow the same Boolean pattern. The designer sample is
    ''' False, the value comes from the looked-up rate, and the caption falls back to the language
    ''' string.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreeIfPupilInCentreTuition")>
    ReadOnly Property [ActivityRate_FreeIfPupilInCentreTuition] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return ActivityRate_ActivityRateLK?.FreeIfPupilInCentreTuition
        End Get
    End Property
    ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInCentreTuition", str) Then str = XperiosLanguage.GetLanguageString("FreeIfPupilInCentreTuition", "Free If Pupil In Centre Tuition")
            Return str
        End Get
    End Property
    ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInCentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    ' ViewMode has no effect here; a False value is shown, not hidden.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityRate", "FreeIfPupilInDirectSchoolTuition")>
    ReadOnly Property [ActivityRate_FreeIfPupilInDirectSchoolTuition] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return ActivityRate_ActivityRateLK?.FreeIfPupilInDirectSchoolTuition
        End Get
    End Property
    ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInDirectSchoolTuition", str) Then str = XperiosLanguage.GetLanguageString("FreeIfPupilInDirectSchoolTuition", "Free If Pupil In Direct School Tuition")
            Return str
        End Get
    End Property
    ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInDirectSchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    ' ViewMode has no effect here; a False value is shown, not hidden.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityRate", "FreeIfPupilInIndirectSchoolTuition")>
    ReadOnly Property [ActivityRate_FreeIfPupilInIndirectSchoolTuition] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return ActivityRate_ActivityRateLK?.FreeIfPupilInIndirectSchoolTuition
        End Get
    End Property
    ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInIndirectSchoolTuition", str) Then str = XperiosLanguage.GetLanguageString("FreeIfPupilInIndirectSchoolTuition", "Free If Pupil In Indirect School Tuition")
            Return str
        End Get
    End Property
    ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInIndirectSchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    ' ViewMode has no effect here; a False value is shown, not hidden.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityRate", "FreeIfPupilInGroup")>
    ReadOnly Property [ActivityRate_FreeIfPupilInGroup] As Boolean
        Get
            ' Nothing in a Boolean property is False; the designer shows this flag unchecked.
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return ActivityRate_ActivityRateLK?.FreeIfPupilInGroup
        End Get
    End Property
    ReadOnly Property ActivityRate_FreeIfPupilInGroup_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInGroup", str) Then str = XperiosLanguage.GetLanguageString("FreeIfPupilInGroup", "Free If Pupil In Group")
            Return str
        End Get
    End Property

End Class
