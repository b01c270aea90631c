' Lines of another version moved out of TuitionApplicantViewModel.14.2.vb (out of the build, see the vbproj)

Imports System.Xml.Serialization
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports TortenixCoreViewModels = Tortenix.Core.ViewModels

Partial Public Class TuitionApplicantViewModel

    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "FreeIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition As Boolean
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return Nothing
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' No rate gives False for this free-tuition flag.
                Return Nothing
            End If

            Return vm.FreeIfPupilInCentreTuition
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInCentreTuition", result) Then
                result = XperiosLanguage.GetLanguageString("FreeIfPupilInCentreTuition", "Free If Pupil In Centre Tuition")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInCentreTuition")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Dim mode = Me.ViewMode
                    ' Shown in every mode under AutomaticNoDefault, even when False.
                    Return True
            End Select

            Return False
        End Get
    End Property
    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "FreeIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition As Boolean
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return Nothing
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' No rate gives False for this free-tuition flag.
                Return Nothing
            End If

            Return vm.FreeIfPupilInDirectSchoolTuition
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInDirectSchoolTuition", result) Then
                result = XperiosLanguage.GetLanguageString("FreeIfPupilInDirectSchoolTuition", "Free If Pupil In Direct School Tuition")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInDirectSchoolTuition")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Dim mode = Me.ViewMode
                    ' Shown in every mode under AutomaticNoDefault, even when False.
                    Return True
            End Select

            Return False
        End Get
    End Property
    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "FreeIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition As Boolean
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return Nothing
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' No rate gives False for this free-tuition flag.
                Return Nothing
            End If

            Return vm.FreeIfPupilInIndirectSchoolTuition
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInIndirectSchoolTuition", result) Then
                result = XperiosLanguage.GetLanguageString("FreeIfPupilInIndirectSchoolTuition", "Free If Pupil In Indirect School Tuition")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInIndirectSchoolTuition")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Dim mode = Me.ViewMode
                    ' Shown in every mode under AutomaticNoDefault, even when False.
                    Return True
            End Select

            Return False
        End Get
    End Property
    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "FreeIfPupilInGroup")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup As Boolean
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return Nothing
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' No rate gives False for Free If Pupil In Group.
                Return Nothing
            End If

            Return vm.FreeIfPupilInGroup
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInGroup", result) Then
                result = XperiosLanguage.GetLanguageString("FreeIfPupilInGroup", "Free If Pupil In Group")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInGroup")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Dim mode = Me.ViewMode
                    ' Shown in every mode under AutomaticNoDefault, even when False.
                    Return True
            End Select

            Return False
        End Get
    End Property

End Class
