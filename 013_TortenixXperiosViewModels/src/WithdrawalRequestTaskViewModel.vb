' Extends TaskViewModel with the leave request date, the pupil activity's identifier and the
' activity's kind for a withdrawal request. Each setter raises PropertyChanged only when
' ChangePropertyValue returns True. The activity kind also feeds a derived icon key, so setting
' the kind notifies both properties.
Imports System.ComponentModel
Imports Tortenix.Xperios.Models

Public Class WithdrawalRequestTaskViewModel
    Inherits TaskViewModel

#Region "Private Vars"

    Private m_LeaveRequestDate As Date

    Private m_PupilActivityID As Guid

    Private m_PupilActivityType As WithdrawalRequest_TaskModel.PupilActivityTypeEnum

#End Region

#Region "Public Propertys"

    Public Property LeaveRequestDate As Date
        Get
            Return m_LeaveRequestDate
        End Get
        Set
            If ChangePropertyValue(m_LeaveRequestDate, Value) Then
                RaisePropertyChanged(NameOf(LeaveRequestDate))
            End If
        End Set
    End Property

    Public Property PupilActivityID As Guid
        Get
            Return m_PupilActivityID
        End Get
        Set
            If ChangePropertyValue(m_PupilActivityID, Value) Then
                RaisePropertyChanged(NameOf(PupilActivityID))
            End If
        End Set
    End Property

    Public Property PupilActivityType As WithdrawalRequest_TaskModel.PupilActivityTypeEnum
        Get
            Return m_PupilActivityType
        End Get
        Set
            If ChangePropertyValue(m_PupilActivityType, Value) Then
                RaisePropertyChanged(NameOf(PupilActivityType))
                ' PupilActivityIcon has no backing field and is computed from PupilActivityType,
                ' so bindings to it refresh only through this extra notification. Without it, the
                ' icon would stay stale after the type changes.
                RaisePropertyChanged(NameOf(PupilActivityIcon))
            End If
        End Set
    End Property

    Public ReadOnly Property PupilActivityIcon As String
        Get
            ' Each listed enum member maps to a key spelled the same as the member, e.g.
            ' ExamSession gives "ExamSession".
            Select Case PupilActivityType
                Case WithdrawalRequest_TaskModel.PupilActivityTypeEnum.Audition
                    Return "Audition"
                Case WithdrawalRequest_TaskModel.PupilActivityTypeEnum.Event
                    Return "Event"
                Case WithdrawalRequest_TaskModel.PupilActivityTypeEnum.ExamSession
                    Return "ExamSession"
                Case WithdrawalRequest_TaskModel.PupilActivityTypeEnum.Group
                    Return "Group"
                Case WithdrawalRequest_TaskModel.PupilActivityTypeEnum.Study
                    Return "Study"
                Case WithdrawalRequest_TaskModel.PupilActivityTypeEnum.Activity
                    Return "Activity"
                Case WithdrawalRequest_TaskModel.PupilActivityTypeEnum.Resource
                    Return "Resource"
                ' Any value not listed above, including an integer cast to the enum, yields an
                ' empty string rather than an exception.
                Case Else
                    Return ""
            End Select
        End Get
    End Property

#End Region

End Class
