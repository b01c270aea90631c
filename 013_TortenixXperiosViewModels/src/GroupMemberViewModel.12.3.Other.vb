Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class GroupMemberViewModel
#Region "FreeIfPupilInCentreTuition"

#Region "Value"
    <VSEditor("tblActivityRate", "FreeIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim atempLoader = ActivityRate_ActivityRateLK()
            ' Nothing becomes False when no rate is linked.
            If atempLoader Is Nothing Then Return Nothing
            Return atempLoader.FreeIfPupilInCentreTuition
        End Get
    End Property
#End Region

#Region "Language"

    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Label As String
        Get
            Dim resultString As String = ""
            If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInCentreTuition", resultString) Then
                resultString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("FreeIfPupilInCentreTuition", "Free If Pupil In Centre Tuition")
            End If
            Return resultString
        End Get
    End Property

#End Region

#Region "Visible"

    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInCentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "FreeIfPupilInDirectSchoolTuition"

#Region "Value"
    <VSEditor("tblActivityRate", "FreeIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim atempLoader = ActivityRate_ActivityRateLK()
            ' Nothing becomes False when no rate is linked.
            If atempLoader Is Nothing Then Return Nothing
            Return atempLoader.FreeIfPupilInDirectSchoolTuition
        End Get
    End Property
#End Region

#Region "Language"

    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim resultString As String = ""
            If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInDirectSchoolTuition", resultString) Then
                resultString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("FreeIfPupilInDirectSchoolTuition", "Free If Pupil In Direct School Tuition")
            End If
            Return resultString
        End Get
    End Property

#End Region

#Region "Visible"

    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInDirectSchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "FreeIfPupilInIndirectSchoolTuition"

#Region "Value"
    <VSEditor("tblActivityRate", "FreeIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim atempLoader = ActivityRate_ActivityRateLK()
            ' Nothing becomes False when no rate is linked.
            If atempLoader Is Nothing Then Return Nothing
            Return atempLoader.FreeIfPupilInIndirectSchoolTuition
        End Get
    End Property
#End Region

#Region "Language"

    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim resultString As String = ""
            If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInIndirectSchoolTuition", resultString) Then
                resultString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("FreeIfPupilInIndirectSchoolTuition", "Free If Pupil In Indirect School Tuition")
            End If
            Return resultString
        End Get
    End Property

#End Region

#Region "Visible"

    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInIndirectSchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "FreeIfPupilInGroup"

#Region "Value"
    <VSEditor("tblActivityRate", "FreeIfPupilInGroup")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim atempLoader = ActivityRate_ActivityRateLK()
            ' Nothing becomes False when no rate is linked.
            If atempLoader Is Nothing Then Return Nothing
            Return atempLoader.FreeIfPupilInGroup
        End Get
    End Property
#End Region

#Region "Language"

    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Label As String
        Get
            Dim resultString As String = ""
            If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInGroup", resultString) Then
                resultString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("FreeIfPupilInGroup", "Free If Pupil In Group")
            End If
            Return resultString
        End Get
    End Property

#End Region

#Region "Visible"

    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region


#Region "Loader"

    ''' <summary>
    ''' The getter never waits for data. When the cached item's ID differs from AuditionApplicant,
    ''' it starts a background load and returns the current field at once. Callers must cope with
    ''' Nothing, or with the previously linked applicant, on that read.
    ''' </summary>
    Public Property AuditionApplicant_AuditionApplicantLK As LKAuditionApplicantViewModel
        Get
            ' With no applicant ID set, whatever item is cached is returned as is and no load is
            ' started.
            If AuditionApplicant Is Nothing Then Return m_AuditionApplicant_AuditionApplicantLK
            'Check that the correct item is loaded
            If m_AuditionApplicant_AuditionApplicantLK IsNot Nothing AndAlso
                m_AuditionApplicant_AuditionApplicantLK.ID = AuditionApplicant Then Return m_AuditionApplicant_AuditionApplicantLK
            'Lazy load in
            Call Task.Run(Sub()
                              If SharedClient.DesignMode Then
                                  m_AuditionApplicant_AuditionApplicantLK.ID = AuditionApplicant
                                  m_AuditionApplicant_AuditionApplicantLK.AuditionApplicant_PupilLK.ForeName = "Jamie"
                              Else
                                  SharedClient.DataProxy.RefreshData(New LKAuditionApplicantDP(AuditionApplicant_AuditionApplicantLK))
                                  ' The handler is attached after the refresh so that later
                                  ' changes on the loaded applicant go to Object_PropertyChanged.
                                  AddHandler m_AuditionApplicant_AuditionApplicantLK.PropertyChanged, AddressOf Object_PropertyChanged
                              End If
                          End Sub)
            Return m_AuditionApplicant_AuditionApplicantLK
        End Get
        Set(value As LKAuditionApplicantViewModel)
            ' Assigning Nothing only clears the cached item; AuditionApplicant keeps its current
            ' value and nothing is marked modified.
            m_AuditionApplicant_AuditionApplicantLK = value
            If m_AuditionApplicant_AuditionApplicantLK IsNot Nothing Then
                ' AuditionApplicant is nullable. Comparing it with <> while it has no value yields
                ' Nothing, which If treats as False, so the HasValue test is what lets the ID be
                ' copied into an empty foreign key.
                If AuditionApplicant <> m_AuditionApplicant_AuditionApplicantLK.ID OrElse
                    (Not AuditionApplicant.HasValue) Then
                    AuditionApplicant = m_AuditionApplicant_AuditionApplicantLK.ID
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

#End Region


End Class
