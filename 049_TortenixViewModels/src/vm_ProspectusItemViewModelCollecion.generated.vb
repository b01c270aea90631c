Partial Public Class ProspectusItemViewModelCollection

#Region " Lookup Lists "


    Private m_ProspectusLK As List(Of LKProspectusViewModel)
    Public Overridable Property ProspectusLK() As List(Of LKProspectusViewModel)
        Get
            If ParentCollection IsNot Nothing Then Throw New Exception("You cannot refer to ProspectusLK When using this model with a parent collection")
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
