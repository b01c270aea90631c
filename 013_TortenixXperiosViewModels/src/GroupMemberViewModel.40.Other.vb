Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel

    Private m_AddPupilToGroupMemberViewModel As ProcessGroupMemberViewModel
    Public Property ProcessGroupMemberViewModel As ProcessGroupMemberViewModel
        Get
            Return m_AddPupilToGroupMemberViewModel
        End Get
        Set(value As ProcessGroupMemberViewModel)
            If ChangePropertyValue(Of ProcessGroupMemberViewModel)(m_AddPupilToGroupMemberViewModel, value) Then
                RaisePropertyChanged(NameOf(ProcessGroupMemberViewModel))
            End If
        End Set
    End Property

End Class
