''' <summary>
''' Holds the data for one chart axis: an enumerable Source plus XPath and YPath strings. Each
''' setter passes its backing field to ChangePropertyValue and raises PropertyChanged only when that
''' call returns True.
''' </summary>
Public Class AxisViewModel
    Inherits BaseViewModel

    Private m_Source As IEnumerable
    Public Property Source As IEnumerable
        Get
            Return m_Source
        End Get
        Set(value As IEnumerable)
            ' Every setter in this class passes an empty third argument in the same way.
            If Me.ChangePropertyValue(Of IEnumerable)(m_Source, value, "") Then
                RaisePropertyChanged("Source")
            End If
        End Set
    End Property

    Private m_XPath As String
    Public Property XPath As String
        Get
            Return m_XPath
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_XPath, value, "") Then
                RaisePropertyChanged("XPath")
            End If
        End Set
    End Property

    Private m_YPath As String
    Public Property YPath As String
        Get
            Return m_YPath
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_YPath, value, "") Then
                RaisePropertyChanged("YPath")
            End If
        End Set
    End Property

End Class
