''' <summary>
''' A category is the middle level of a library, category, section and title tree. It belongs to a
''' parent OnlineResourceLibrary and holds its sections. SectionListSorted is rebuilt by section
''' name on every read, and setting SectionList raises both list names so that bound views refresh
''' together. A chosen section is passed up through ParentOnlineResourceLibrary to the
''' LibraryViewModel, so the top-level view model learns of a selection made in any category.
''' </summary>
Public Class OnlineResourceCategory
    Inherits BaseViewModel

    Private m_ParentOnlineResourceLibrary As OnlineResourceLibrary
    Public Property ParentOnlineResourceLibrary As OnlineResourceLibrary
        Get
            Return Me.m_ParentOnlineResourceLibrary
        End Get
        Set(value As OnlineResourceLibrary)
            If Me.ChangePropertyValue(Me.m_ParentOnlineResourceLibrary, value, "") Then
                RaisePropertyChanged("ParentOnlineResourceLibrary")
            End If
        End Set
    End Property

    Private m_Category As String
    Public Property Category() As String
        Get
            Return m_Category
        End Get
        Set(ByVal value As String)
            If Me.ChangePropertyValue(Me.m_Category, value, "") Then
                RaisePropertyChanged("Category")
            End If
        End Set
    End Property

    Public ReadOnly Property SectionListSorted() As List(Of OnlineResourceSection)
        Get
            ' Returns a new list on each read, so changing it does not affect SectionList.
            ' SectionList must be set first because OrderBy is called on it directly.
            Return SectionList.OrderBy(Function(x) x.Section).ToList()
        End Get
    End Property

    Private m_SectionList As List(Of OnlineResourceSection)
    Public Property SectionList() As List(Of OnlineResourceSection)
        Get
            Return m_SectionList
        End Get
        Set(ByVal value As List(Of OnlineResourceSection))
            If Me.ChangePropertyValue(Me.m_SectionList, value, "") Then
                RaisePropertyChanged("SectionList")
                RaisePropertyChanged("SectionListSorted")
            End If
        End Set
    End Property


    Private m_SelectedSection As OnlineResourceSection
    Public Property SelectedSection() As OnlineResourceSection
        Get
            Return m_SelectedSection
        End Get
        Set(ByVal value As OnlineResourceSection)
            If Me.ChangePropertyValue(Me.m_SelectedSection, value, "") Then
                RaisePropertyChanged("SelectedSection")
                ' ParentOnlineResourceLibrary and its ParentOnlineResourceViewModel must both be
                ' set before a section is chosen, or this line throws after the new value has
                ' already been stored and announced.
                Me.ParentOnlineResourceLibrary.ParentOnlineResourceViewModel.SelectedSection = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Always empty for a category. Among the tree classes, only OnlineResourceTitle returns
    ''' something else here: the text of its ViewModelID.
    ''' </summary>
    Public ReadOnly Property OnlineResourceType As String
        Get
            Return ""
        End Get
    End Property

End Class
