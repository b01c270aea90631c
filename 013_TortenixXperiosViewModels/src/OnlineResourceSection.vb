''' <summary>
''' A section sits inside an OnlineResourceCategory and holds the titles listed under it.
''' TitleListSorted returns the titles ordered by Title as a new list on every read, and replacing
''' TitleList raises both list names. A chosen title is reported three levels up, through the
''' category and the library, to the LibraryViewModel. Every link in that chain must therefore be
''' set before a title is selected.
''' </summary>
Public Class OnlineResourceSection
    Inherits BaseViewModel

    Private m_ParentOnlineResourceCategory As OnlineResourceCategory
    Public Property ParentOnlineResourceCategory As OnlineResourceCategory
        Get
            Return Me.m_ParentOnlineResourceCategory
        End Get
        Set(value As OnlineResourceCategory)
            If Me.ChangePropertyValue(Me.m_ParentOnlineResourceCategory, value, "") Then
                RaisePropertyChanged("ParentOnlineResourceCategory")
            End If
        End Set
    End Property

    Private m_Section As String
    Public Property Section() As String
        Get
            Return m_Section
        End Get
        Set(ByVal value As String)
            If Me.ChangePropertyValue(Me.m_Section, value, "") Then
                RaisePropertyChanged("Section")
            End If
        End Set
    End Property

    Public ReadOnly Property TitleListSorted() As List(Of OnlineResourceTitle)
        Get
            ' Sorted with the default, culture-sensitive string comparer. A Nothing TitleList
            ' makes this throw, so TitleList has to be set before this is read.
            Return TitleList.OrderBy(Function(x) x.Title).ToList()
        End Get
    End Property

    Private m_TitleList As List(Of OnlineResourceTitle)
    Public Property TitleList() As List(Of OnlineResourceTitle)
        Get
            Return m_TitleList
        End Get
        Set(ByVal value As List(Of OnlineResourceTitle))
            If Me.ChangePropertyValue(Me.m_TitleList, value, "") Then
                RaisePropertyChanged("TitleList")
                RaisePropertyChanged("TitleListSorted")
            End If
        End Set
    End Property

    Private m_SelectedTitle As OnlineResourceTitle
    Public Property SelectedTitle() As OnlineResourceTitle
        Get
            Return m_SelectedTitle
        End Get
        Set(ByVal value As OnlineResourceTitle)
            If Me.ChangePropertyValue(Me.m_SelectedTitle, value, "") Then
                RaisePropertyChanged("SelectedTitle")
                ' Walks from category to library to view model. If any parent reference is
                ' Nothing, this throws after the local change has already been stored and its
                ' event raised.
                Me.ParentOnlineResourceCategory.ParentOnlineResourceLibrary.ParentOnlineResourceViewModel.SelectedTitle = value
            End If
        End Set
    End Property

    Public ReadOnly Property OnlineResourceType As String
        Get
            ' Empty at this level; title nodes return the text of their ViewModelID instead.
            Return ""
        End Get
    End Property

End Class
