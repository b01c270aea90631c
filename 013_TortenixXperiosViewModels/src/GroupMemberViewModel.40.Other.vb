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

    Private Sub PupilViewModelPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case NameOf(PupilViewModel.ContactConsentViewModelCollection)
                ' This visibility depends on the consent collection, so it is re-raised whenever
                ' that collection changes.
                RaisePropertyChanged("PupilConsentDetails_Visible")
        End Select
    End Sub

End Class
