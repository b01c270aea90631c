' Holds the collection's own prospectus lookup list; assigning a different list raises a change
' notification named Prospectus.
Partial Public Class ProspectusItemViewModelCollection

#Region " Lookup Lists "


    Private m_ProspectusLK As List(Of LKProspectusViewModel)
    Public Overridable Property ProspectusLK() As List(Of LKProspectusViewModel)
        Get
            Return m_ProspectusLK
        End Get
        Set(value As List(Of LKProspectusViewModel))
            If Me.ChangePropertyValue(m_ProspectusLK, value) Then
                RaisePropertyChanged("Prospectus")
            End If
        End Set
    End Property



#End Region

End Class
