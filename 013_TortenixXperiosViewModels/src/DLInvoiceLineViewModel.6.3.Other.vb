Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
    ''' <summary>
    ''' The three free-tuition flags and the group flag are read separately from the rate. Each
    ''' is False when no rate is selected.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreeIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return False
                Else
                    Return rate.FreeIfPupilInCentreTuition
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_FreeIfPupilInCentreTuition", label) = False Then
                label = XperiosLanguage.GetLanguageString("FreeIfPupilInCentreTuition", "Free If Pupil In Centre Tuition")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreeIfPupilInCentreTuition")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        ' Visibility under EnabledLog does not depend on the flag's value, so
                        ' a False free-tuition option is still displayed.
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                            Return True
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Direct school tuition has its own flag, key and label, separate from centre and indirect
    ''' school tuition.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreeIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return False
                Else
                    Return rate.FreeIfPupilInDirectSchoolTuition
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_FreeIfPupilInDirectSchoolTuition", label) = False Then
                label = XperiosLanguage.GetLanguageString("FreeIfPupilInDirectSchoolTuition", "Free If Pupil In Direct School Tuition")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreeIfPupilInDirectSchoolTuition")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                            Return True
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Indirect school tuition follows the same False-on-no-rate rule as the other free-tuition
    ''' flags.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreeIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return False
                Else
                    Return rate.FreeIfPupilInIndirectSchoolTuition
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_FreeIfPupilInIndirectSchoolTuition", label) = False Then
                label = XperiosLanguage.GetLanguageString("FreeIfPupilInIndirectSchoolTuition", "Free If Pupil In Indirect School Tuition")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreeIfPupilInIndirectSchoolTuition")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                            Return True
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' False with no rate, so group membership is reported as not making the line free.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreeIfPupilInGroup")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return False
                Else
                    Return rate.FreeIfPupilInGroup
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_FreeIfPupilInGroup", label) = False Then
                label = XperiosLanguage.GetLanguageString("FreeIfPupilInGroup", "Free If Pupil In Group")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreeIfPupilInGroup")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                            Return True
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property


End Class
