' Lines of another version moved out of TuitionApplicantViewModel.vb.gen.vb (out of the build, see the vbproj)
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

    <VSEditor("tblAcademicYear", "OpenPupilProgression")>
    Public ReadOnly Property AcademicYear_OpenPupilProgression As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return AcademicYear_AcademicYearLK?.OpenPupilProgression
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenPupilProgression_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("AcademicYear_OpenPupilProgression", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("OpenPupilProgression", "Open Pupil Progression")
            End If

            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Same rule as OpenSchedule: only the user setting can hide it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenPupilProgression_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenPupilProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseOverRide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueOverride
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemSettings
                    Select Case ViewMode
                        Case Else
                            retVal = True
                    End Select
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

End Class
