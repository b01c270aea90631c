''' <summary>
''' A title is a leaf of the online resource tree: an entry that wraps a LibraryItemViewModel and
''' carries the user's rating for it. Setting SubmittedRating to a new value while UserRating is
''' positive starts a background update. That update reaches the LibraryViewModel through section,
''' category and library and passes this title itself. So UserRating should be set before
''' SubmittedRating, and all four parent links must exist. OnlineResourceType returns the
''' ViewModelID text, which is the only non-empty value among the tree classes.
''' </summary>
Public Class OnlineResourceTitle
    Inherits BaseViewModel

    Private m_ParentOnlineResourceSection As OnlineResourceSection
    Public Property ParentOnlineResourceSection As OnlineResourceSection
        Get
            Return Me.m_ParentOnlineResourceSection
        End Get
        Set(value As OnlineResourceSection)
            If Me.ChangePropertyValue(Me.m_ParentOnlineResourceSection, value, "") Then
                RaisePropertyChanged("ParentOnlineResourceSection")
            End If
        End Set
    End Property

    Private m_Title As String
    Public Property Title() As String
        Get
            Return m_Title
        End Get
        Set(ByVal value As String)
            If Me.ChangePropertyValue(Me.m_Title, value, "") Then
                RaisePropertyChanged("Title")
            End If
        End Set
    End Property

    Private m_LibraryItemViewModel As LibraryItemViewModel
    Public Property LibraryItemViewModel() As LibraryItemViewModel
        Get
            Return m_LibraryItemViewModel
        End Get
        Set(ByVal value As LibraryItemViewModel)
            If Me.ChangePropertyValue(Me.m_LibraryItemViewModel, value, "") Then
                RaisePropertyChanged("LibraryItemViewModel")
            End If
        End Set
    End Property

    Private m_UserRating As Double
    ''' <summary>
    ''' Only a value above zero starts an update when SubmittedRating changes. A zero or negative
    ''' rating is stored but never sent.
    ''' </summary>
    Public Property UserRating() As Double
        Get
            Return m_UserRating
        End Get
        Set(ByVal value As Double)
            If Me.ChangePropertyValue(Me.m_UserRating, value, "") Then
                RaisePropertyChanged("UserRating")
            End If
        End Set
    End Property

    Public ReadOnly Property OnlineResourceType As String
        Get
            Return Me.ViewModelID.ToString
        End Get
    End Property

    Private m_SubmittedRating As Boolean
    Public Property SubmittedRating As Boolean
        Get
            Return m_SubmittedRating
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_SubmittedRating, value, "") Then
                RaisePropertyChanged("SubmittedRating")

                ' Changes to both True and False reach this check, so clearing the flag while the
                ' rating is positive also sends an update.
                If UserRating > 0 Then
                    ' Fire-and-forget: the setter returns before the update ends. The parent chain
                    ' is read on a thread-pool thread. A failed update clears the flag again.
                    Task.Run(Async Function()
                                 Dim Reply As ServerReplyContext = Await Me.ParentOnlineResourceSection.ParentOnlineResourceCategory.ParentOnlineResourceLibrary.ParentOnlineResourceViewModel.UpdateRatingAsync(Me)
                                 ' The flag is reset through the field and not the property, so
                                 ' this path cannot start another update. The event is raised from
                                 ' the worker thread.
                                 If Not Reply.Success AndAlso m_SubmittedRating Then
                                     m_SubmittedRating = False
                                     RaisePropertyChanged("SubmittedRating")
                                 End If
                             End Function)
                End If
            End If
        End Set
    End Property

End Class
