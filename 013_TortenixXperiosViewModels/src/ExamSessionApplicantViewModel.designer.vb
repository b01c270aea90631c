Option Explicit On
Option Strict On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Designer Created Calculated Properties"
    Public ReadOnly Property InterestSource_InterestSourceDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InterestSource_InterestSourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            If InterestSource_InterestSourceDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblInterestSource", "Archive")>
    Public ReadOnly Property InterestSource_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim _ViewModel As LKInterestSourceViewModel = Me.InterestSource_InterestSourceLK
                If _ViewModel Is Nothing Then
                    Return False
                Else
                    Return _ViewModel.Archive
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property InterestSource_Archive_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("InterestSource_Archive", l) = False Then
                l = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property InterestSource_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InterestSource_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Property LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
        Get
            If Me.LeaveReason IsNot Nothing Then
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(LeaveReasonViewModel) Then
                    Return DirectCast(ParentCollection.ParentUpdateableViewModel, LeaveReasonViewModel).LKLeaveReasonViewModel
                Else
                    If (ParentCollection IsNot Nothing AndAlso ParentCollection.LeaveReasonLK Is Nothing) OrElse
           (ParentCollection Is Nothing AndAlso Me.LeaveReasonLK Is Nothing) Then
                        Return Nothing
                    Else
                        If m_LeaveReason_LeaveReasonLK Is Nothing OrElse m_LeaveReason_LeaveReasonLK.ID <> Me.LeaveReason Then
                            If ParentCollection IsNot Nothing Then
                                For Each ViewModel As LKLeaveReasonViewModel In ParentCollection.LeaveReasonLK
                                    If ViewModel.ID = Me.LeaveReason Then
                                        m_LeaveReason_LeaveReasonLK = ViewModel
                                        Exit For
                                    End If
                                Next
                            Else
                                For Each ViewModel As LKLeaveReasonViewModel In LeaveReasonLK
                                    If ViewModel.ID = Me.LeaveReason Then
                                        m_LeaveReason_LeaveReasonLK = ViewModel
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        Return m_LeaveReason_LeaveReasonLK
                    End If
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKLeaveReasonViewModel)
            m_LeaveReason_LeaveReasonLK = value
            If m_LeaveReason_LeaveReasonLK IsNot Nothing Then
                If Me.LeaveReason <> m_LeaveReason_LeaveReasonLK.ID OrElse Me.LeaveReason Is Nothing Then
                    Me.LeaveReason = m_LeaveReason_LeaveReasonLK.ID
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property LeaveReason_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                Return Me.LeaveReason_LeaveReasonLK?.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
    Public ReadOnly Property LeaveReason_LeaveReasonDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LeaveReasonDsc Value)"
            Else
                Dim _ViewModel As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
                If _ViewModel Is Nothing Then
                    Return Nothing
                Else
                    Return _ViewModel.LeaveReasonDsc
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("LeaveReason_LeaveReasonDsc", l) = False Then
                l = XperiosLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            If LeaveReason_LeaveReasonDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToTuition")>
    Public ReadOnly Property LeaveReason_ApplyToTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim _ViewModel As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
                If _ViewModel Is Nothing Then
                    Return False
                Else
                    Return _ViewModel.ApplyToTuition
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToTuition_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToTuition", l) = False Then
                l = XperiosLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToGroupMemberships")>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim _ViewModel As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
                If _ViewModel Is Nothing Then
                    Return False
                Else
                    Return _ViewModel.ApplyToGroupMemberships
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToGroupMemberships", l) = False Then
                l = XperiosLanguage.GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToGroupMemberships")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToHires")>
    Public ReadOnly Property LeaveReason_ApplyToHires As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim _ViewModel As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
                If _ViewModel Is Nothing Then
                    Return False
                Else
                    Return _ViewModel.ApplyToHires
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToHires_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToHires", l) = False Then
                l = XperiosLanguage.GetLanguageString("ApplyToHires", "Apply To Hires")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToHires_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToHires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToEvents")>
    Public ReadOnly Property LeaveReason_ApplyToEvents As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim _ViewModel As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
                If _ViewModel Is Nothing Then
                    Return False
                Else
                    Return _ViewModel.ApplyToEvents
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToEvents_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToEvents", l) = False Then
                l = XperiosLanguage.GetLanguageString("ApplyToEvents", "Apply To Events")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToEvents_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToEvents")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToAuditions")>
    Public ReadOnly Property LeaveReason_ApplyToAuditions As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim _ViewModel As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
                If _ViewModel Is Nothing Then
                    Return False
                Else
                    Return _ViewModel.ApplyToAuditions
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToAuditions_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToAuditions", l) = False Then
                l = XperiosLanguage.GetLanguageString("ApplyToAuditions", "Apply To Auditions")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToAuditions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToAuditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToExams")>
    Public ReadOnly Property LeaveReason_ApplyToExams As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim _ViewModel As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
                If _ViewModel Is Nothing Then
                    Return False
                Else
                    Return _ViewModel.ApplyToExams
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToExams_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToExams", l) = False Then
                l = XperiosLanguage.GetLanguageString("ApplyToExams", "Apply To Exams")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToExams_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToExams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToStudies")>
    Public ReadOnly Property LeaveReason_ApplyToStudies As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim _ViewModel As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
                If _ViewModel Is Nothing Then
                    Return False
                Else
                    Return _ViewModel.ApplyToStudies
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToStudies_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToStudies", l) = False Then
                l = XperiosLanguage.GetLanguageString("ApplyToStudies", "Apply To Studies")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToStudies_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToStudies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "Archive")>
    Public ReadOnly Property LeaveReason_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim _ViewModel As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
                If _ViewModel Is Nothing Then
                    Return False
                Else
                    Return _ViewModel.Archive
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Archive_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("LeaveReason_Archive", l) = False Then
                l = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            If Me.AdditionalInformationForm IsNot Nothing Then
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(TortenixFormViewModel) Then
                    Return DirectCast(ParentCollection.ParentUpdateableViewModel, TortenixFormViewModel).LKTortenixFormViewModel
                Else
                    If (ParentCollection IsNot Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing) OrElse
           (ParentCollection Is Nothing AndAlso Me.TortenixFormLK Is Nothing) Then
                        Return Nothing
                    Else
                        If m_AdditionalInformationForm_TortenixFormLK Is Nothing OrElse m_AdditionalInformationForm_TortenixFormLK.ID <> Me.AdditionalInformationForm Then
                            If ParentCollection IsNot Nothing Then
                                For Each ViewModel As LKTortenixFormViewModel In ParentCollection.TortenixFormLK
                                    If ViewModel.ID = Me.AdditionalInformationForm Then
                                        m_AdditionalInformationForm_TortenixFormLK = ViewModel
                                        Exit For
                                    End If
                                Next
                            Else
                                For Each ViewModel As LKTortenixFormViewModel In TortenixFormLK
                                    If ViewModel.ID = Me.AdditionalInformationForm Then
                                        m_AdditionalInformationForm_TortenixFormLK = ViewModel
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        Return m_AdditionalInformationForm_TortenixFormLK
                    End If
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKTortenixFormViewModel)
            m_AdditionalInformationForm_TortenixFormLK = value
            If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing Then
                If Me.AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID OrElse Me.AdditionalInformationForm Is Nothing Then
                    Me.AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                Return Me.AdditionalInformationForm_TortenixFormLK?.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(TortenixFormDsc Value)"
            Else
                Dim _ViewModel As LKTortenixFormViewModel = Me.AdditionalInformationForm_TortenixFormLK
                If _ViewModel Is Nothing Then
                    Return Nothing
                Else
                    Return _ViewModel.TortenixFormDsc
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", l) = False Then
                l = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            If AdditionalInformationForm_TortenixFormDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim _ViewModel As LKTortenixFormViewModel = Me.AdditionalInformationForm_TortenixFormLK
                If _ViewModel Is Nothing Then
                    Return 0
                Else
                    Return _ViewModel.TortenixFormType
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted As String
        Get
            Dim l As String = ""
            If UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", l) = False Then
                Select Case AdditionalInformationForm_TortenixFormType
                    Case 1
                        l = "Audition Application"
                    Case 2
                        l = "Event Application"
                    Case 3
                        l = "Exam Application"
                    Case 4
                        l = "Group Application"
                    Case 5
                        l = "Tuition Application"
                    Case 6
                        l = "Hire Application"
                    Case 7
                        l = "Record Card"
                    Case 8
                        l = "Note Of Interest"
                    Case Else
                        l = ""
                End Select
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", l) = False Then
                l = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            If AdditionalInformationForm_TortenixFormType = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

End Class
