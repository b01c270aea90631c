Option Explicit On
Option Strict On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModel

#Region "Designer Created Calculated Properties"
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
#End Region

End Class
