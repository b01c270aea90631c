''' <summary>
''' This is the top level of the online resource tree, directly under a LibraryViewModel. It keeps a
''' library name, its categories and the selected category. Categories and their sections reach the
''' LibraryViewModel through ParentOnlineResourceViewModel when they report selections, and titles
''' reach it the same way when they send ratings. Setting SelectedCategory forwards the new value to
''' that view model, so the parent link must be assigned before any selection is made.
''' </summary>
Public Class OnlineResourceLibrary
    Inherits BaseViewModel

    Private m_ParentOnlineResourceViewModel As LibraryViewModel
    Public Property ParentOnlineResourceViewModel As LibraryViewModel
        Get
            Return Me.m_ParentOnlineResourceViewModel
        End Get
        Set(value As LibraryViewModel)
            If Me.ChangePropertyValue(Me.m_ParentOnlineResourceViewModel, value, "") Then
                RaisePropertyChanged("ParentOnlineResourceViewModel")
            End If

        End Set
    End Property

    Private m_Library As String
    Public Property Library() As String
        Get
            Return m_Library
        End Get
        Set(ByVal value As String)
            If Me.ChangePropertyValue(Me.m_Library, value, "") Then
                RaisePropertyChanged("Library")
            End If
        End Set
    End Property

    Private m_CategoryList As List(Of OnlineResourceCategory)
    ''' <summary>
    ''' Unlike the section and category levels, this level offers no sorted view, so categories
    ''' appear in list order.
    ''' </summary>
    Public Property CategoryList() As List(Of OnlineResourceCategory)
        Get
            Return m_CategoryList
        End Get
        Set(ByVal value As List(Of OnlineResourceCategory))
            If Me.ChangePropertyValue(Me.m_CategoryList, value, "") Then
                RaisePropertyChanged("CategoryList")
            End If
        End Set
    End Property

    Private m_SelectedCategory As OnlineResourceCategory
    Public Property SelectedCategory() As OnlineResourceCategory
        Get
            Return m_SelectedCategory
        End Get
        Set(ByVal value As OnlineResourceCategory)
            If Me.ChangePropertyValue(Me.m_SelectedCategory, value, "") Then
                RaisePropertyChanged("SelectedCategory")
                ' The value is forwarded only when it actually changed. A Nothing
                ' ParentOnlineResourceViewModel makes this line throw after the local change has
                ' been stored and announced.
                Me.ParentOnlineResourceViewModel.SelectedCategory = value
            End If
        End Set
    End Property

    Public ReadOnly Property OnlineResourceType As String
        Get
            ' Empty at the library level, as it is at the category and section levels.
            Return ""
        End Get
    End Property

End Class
