Partial Public Class ProspectusItemViewModelCollection

#Region " Lookup Lists "

    Public Overridable Property TortenixFormLK() As List(Of LKTortenixFormViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.TortenixFormLK
            Else
                Return m_TortenixFormLK
            End If
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            If Me.ChangePropertyValue(m_TortenixFormLK, value) Then
                RaisePropertyChanged("TortenixForm")
            End If
        End Set
    End Property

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

    Public Overridable Property TeacherLK() As List(Of LKTeacherViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.TeacherLK
            Else
                Return m_TeacherLK
            End If
        End Get
        Set(value As List(Of LKTeacherViewModel))
            If Me.ChangePropertyValue(m_TeacherLK, value) Then
                RaisePropertyChanged("Teacher")
            End If
        End Set
    End Property


#End Region

End Class
