Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client.Models
Imports Tortenix.Xperios.Client.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupViewModel

    Public Property StatisticsViewModel As AgeGroupStatisticsListViewModel
        Get
            Return m_StatisticsViewModel
        End Get
        Set(ByVal value As AgeGroupStatisticsListViewModel)
            If Me.ChangePropertyValue(m_StatisticsViewModel, value) Then
                Me.RaisePropertyChanged("StatisticsViewModel")
            End If
        End Set
    End Property

End Class
