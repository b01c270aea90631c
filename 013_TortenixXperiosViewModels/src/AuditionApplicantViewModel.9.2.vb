' Resolves the lookup view models behind an applicant's two bursary IDs and its booker contact ID,
' and exposes the display name and archive flag read through them. The bursary getters first defer
' to a parent BursaryViewModel's lookup when the owning collection belongs to one. Otherwise they
' search the bursary lookup list held by the parent collection, or by this object when it has no
' collection, and cache the match until the ID changes. The contact getter instead starts an
' asynchronous load and returns the cached value at once. Each setter writes the chosen item's ID
' back and flags the applicant or its collection as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class AuditionApplicantViewModel

#Region "Properties"



    '-----------------------------------------------
    ' Linked ViewModel Dsc for Bursary1_BursaryDsc
    '-----------------------------------------------
    Public Property Bursary1_BursaryLK() As LKBursaryViewModel
        Get
            ' Bursary1 is the stored ID. With no ID the getter returns Nothing and leaves the
            ' cache as it is.
            If Bursary1 IsNot Nothing Then
                '--- get Bursary1 from BursaryLK
                'if ther is no lk list then return nothing
                If ParentCollection IsNot Nothing Then
                    If ParentCollection.ParentUpdateableViewModel IsNot Nothing Then
                        ' GetType Is compares exact types, so a subclass of BursaryViewModel does
                        ' not take this branch. When it does match, the parent's lookup is
                        ' returned without checking its ID against Bursary1.
                        If ParentCollection.ParentUpdateableViewModel.GetType Is GetType(BursaryViewModel) Then
                            Dim vm = ParentCollection.ParentUpdateableViewModel
                            Dim ct As BursaryViewModel = DirectCast(vm, BursaryViewModel)
                            Return ct.LKBursaryViewModel
                        End If
                    End If
                End If

                ' The list comes from the parent collection when there is one, otherwise from this
                ' object. With no list there is nothing to match, so Nothing is returned before
                ' the cache is consulted.
                If ParentCollection IsNot Nothing Then
                    If ParentCollection.BursaryLK Is Nothing Then Return Nothing
                Else
                    If BursaryLK Is Nothing Then Return Nothing
                End If

                'it must be the same as the LK that's already in the LK list
                If m_Bursary1_BursaryLK IsNot Nothing Then
                    ' A cached item whose ID still equals Bursary1 is returned without searching.
                    ' On a mismatch the cache is cleared first, so it stays Nothing if the new ID
                    ' is not in the list.
                    If m_Bursary1_BursaryLK.ID = Bursary1 = False Then
                        m_Bursary1_BursaryLK = Nothing
                        'we have to load it from the LK view model list
                        If ParentCollection IsNot Nothing Then
                            ' Linear search where the first item with a matching ID wins, so
                            ' duplicate IDs resolve to the earliest one; for example, list IDs 3,
                            ' 7, 7 with Bursary1 = 7 picks the second item.
                            For Each e As LKBursaryViewModel In ParentCollection.BursaryLK
                                If e.ID = Bursary1 Then
                                    'found the correct bursary
                                    m_Bursary1_BursaryLK = e
                                    Exit For
                                End If
                            Next
                        Else
                            For Each e As LKBursaryViewModel In BursaryLK
                                If e.ID = Bursary1 Then
                                    'found the correct bursary
                                    m_Bursary1_BursaryLK = e
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Else
                    'we have to load it from the the LK view model list
                    If ParentCollection IsNot Nothing Then
                        For Each e As LKBursaryViewModel In ParentCollection.BursaryLK
                            If e.ID = Bursary1 Then
                                'found the correct bursary
                                m_Bursary1_BursaryLK = e
                                Exit For
                            End If
                        Next
                    Else
                        For Each e As LKBursaryViewModel In BursaryLK
                            If e.ID = Bursary1 Then
                                'found the correct bursary
                                m_Bursary1_BursaryLK = e
                                Exit For
                            End If
                        Next
                    End If
                End If

                ' Nothing here means the ID has no entry in the list.
                Return m_Bursary1_BursaryLK
            Else
                'there is no bursary selected
                Return Nothing
            End If
        End Get
        Set(ByVal value As LKBursaryViewModel)
            ' Assigning Nothing clears only the cache. Bursary1 keeps its value, so the next read
            ' looks the entry up again.
            m_Bursary1_BursaryLK = value
            If m_Bursary1_BursaryLK IsNot Nothing Then
                ' Parsed as (Bursary1 = ID) = False, so the ID is written and the modified flag
                ' raised only when the ID changes or was empty. Reselecting the same item leaves
                ' the object unmodified.
                If Bursary1 = m_Bursary1_BursaryLK.ID = False OrElse Bursary1 Is Nothing Then
                    Bursary1 = m_Bursary1_BursaryLK.ID

                    'if we are attached as a collection item
                    If Attached = True Then
                        ' Attached items report changes on their parent collection rather than on
                        ' themselves.
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cache of the last resolved bursary lookup, kept in step with Bursary1 by the getter.
    ''' </summary>
    Private m_Bursary1_BursaryLK As LKBursaryViewModel

    Public ReadOnly Property Bursary1_DisplayName As String
        Get
            ' In the designer a fixed placeholder is shown, so no lookup is attempted.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Each read runs the full lookup getter, including any list search.
                If Bursary1_BursaryLK Is Nothing Then
                    Return Nothing
                Else
                    Return Bursary1_BursaryLK.DisplayName
                End If
            End If
        End Get
    End Property




    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary1_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' Return Nothing from a Boolean property yields False, so design mode and a
                ' missing lookup both report not archived.
                Return Nothing
            Else
                If Bursary1_BursaryLK Is Nothing Then
                    Return Nothing
                Else
                    Return Bursary1_BursaryLK.Archive
                End If
            End If
        End Get
    End Property




    '-----------------------------------------------
    ' Linked ViewModel Dsc for Bursary2_BursaryDsc
    '-----------------------------------------------
    Public Property Bursary2_BursaryLK() As LKBursaryViewModel
        Get
            ' Same resolution as Bursary1_BursaryLK, keyed on Bursary2 and its own cache field.
            ' Both share the BursaryLK list and the parent BursaryViewModel shortcut, so under
            ' that parent both properties return the same object.
            If Bursary2 IsNot Nothing Then
                '--- get Bursary2 from BursaryLK
                'if ther is no lk list then return nothing
                If ParentCollection IsNot Nothing Then
                    If ParentCollection.ParentUpdateableViewModel IsNot Nothing Then
                        If ParentCollection.ParentUpdateableViewModel.GetType Is GetType(BursaryViewModel) Then
                            Dim vm = ParentCollection.ParentUpdateableViewModel
                            Dim ct As BursaryViewModel = DirectCast(vm, BursaryViewModel)
                            Return ct.LKBursaryViewModel
                        End If
                    End If
                End If

                If ParentCollection IsNot Nothing Then
                    If ParentCollection.BursaryLK Is Nothing Then Return Nothing
                Else
                    If BursaryLK Is Nothing Then Return Nothing
                End If

                'it must be the same as the LK that's already in the LK list
                If m_Bursary2_BursaryLK IsNot Nothing Then
                    ' A cached item matching Bursary2 skips the search; otherwise the cache is
                    ' cleared and refilled from the list, or left Nothing.
                    If m_Bursary2_BursaryLK.ID = Bursary2 = False Then
                        m_Bursary2_BursaryLK = Nothing
                        'we have to load it from the LK view model list
                        If ParentCollection IsNot Nothing Then
                            For Each e As LKBursaryViewModel In ParentCollection.BursaryLK
                                If e.ID = Bursary2 Then
                                    'found the correct bursary
                                    m_Bursary2_BursaryLK = e
                                    Exit For
                                End If
                            Next
                        Else
                            For Each e As LKBursaryViewModel In BursaryLK
                                If e.ID = Bursary2 Then
                                    'found the correct bursary
                                    m_Bursary2_BursaryLK = e
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Else
                    'we have to load it from the the LK view model list
                    If ParentCollection IsNot Nothing Then
                        For Each e As LKBursaryViewModel In ParentCollection.BursaryLK
                            If e.ID = Bursary2 Then
                                'found the correct bursary
                                m_Bursary2_BursaryLK = e
                                Exit For
                            End If
                        Next
                    Else
                        For Each e As LKBursaryViewModel In BursaryLK
                            If e.ID = Bursary2 Then
                                'found the correct bursary
                                m_Bursary2_BursaryLK = e
                                Exit For
                            End If
                        Next
                    End If
                End If

                Return m_Bursary2_BursaryLK
            Else
                'there is no bursary selected
                Return Nothing
            End If
        End Get
        Set(ByVal value As LKBursaryViewModel)
            m_Bursary2_BursaryLK = value
            If m_Bursary2_BursaryLK IsNot Nothing Then
                ' Only a changed or previously empty Bursary2 is rewritten and marks the applicant
                ' or its collection as modified.
                If Bursary2 = m_Bursary2_BursaryLK.ID = False OrElse Bursary2 Is Nothing Then
                    Bursary2 = m_Bursary2_BursaryLK.ID

                    'if we are attached as a collection item
                    If Attached = True Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cache of the last resolved bursary lookup for Bursary2.
    ''' </summary>
    Private m_Bursary2_BursaryLK As LKBursaryViewModel

    Public ReadOnly Property Bursary2_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Each read runs the full Bursary2_BursaryLK getter.
                If Bursary2_BursaryLK Is Nothing Then
                    Return Nothing
                Else
                    Return Bursary2_BursaryLK.DisplayName
                End If
            End If
        End Get
    End Property




    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary2_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                If Bursary2_BursaryLK Is Nothing Then
                    ' Yields False when no bursary lookup resolves.
                    Return Nothing
                Else
                    Return Bursary2_BursaryLK.Archive
                End If
            End If
        End Get
    End Property



#End Region '"Properties"

#Region "Xperios 13.0"

#Region "Contact Lookup"


    'Contact lookup
    Public Property Booker_ContactLK As LKContactViewModel
        Get
            ' Unlike the bursary lookups, no list is searched here. The contact is fetched by
            ' EnsureBooker_ContactLKLoadedAsync on a thread pool task that is not awaited.
            If Booker IsNot Nothing Then
                '--- get Booker_ContactLK from Booker
                'if this viewmodel is different from the one stored in the private variable then reload it as the user must have just selected it
                If m_Booker_ContactLK IsNot Nothing Then
                    ' While the cached contact's ID differs from Booker, every read starts another
                    ' load task, and this read returns the old contact.
                    If m_Booker_ContactLK.ID = Booker = False Then
                        'reload it
                        System.Threading.Tasks.Task.Run(Function() EnsureBooker_ContactLKLoadedAsync())
                    End If
                Else
                    '--- nothing has been loaded, so load it
                    System.Threading.Tasks.Task.Run(Function() EnsureBooker_ContactLKLoadedAsync())
                End If
            Else
                ' An empty Booker drops the cached contact, so the getter and display name both
                ' give Nothing.
                m_Booker_ContactLK = Nothing
            End If
            ' Returns immediately, so the first read after Booker is set gives Nothing rather than
            ' waiting for the load.
            Return m_Booker_ContactLK
        End Get
        Set(value As LKContactViewModel)
            m_Booker_ContactLK = value
            If m_Booker_ContactLK IsNot Nothing Then
                ' As with the bursaries, Booker is rewritten and the modified flag raised only
                ' when the ID differs or Booker was empty.
                If Booker = m_Booker_ContactLK.ID = False OrElse Booker Is Nothing Then
                    Booker = m_Booker_ContactLK.ID
                    'if we are attached as a collection item
                    If Attached = True Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cache of the booker contact, compared against Booker on each read.
    ''' </summary>
    Private m_Booker_ContactLK As LKContactViewModel

    Public ReadOnly Property Booker_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                ' Reading Booker_ContactLK here can itself start a load, and the name may be
                ' Nothing until the cache holds a contact.
                If Booker_ContactLK Is Nothing Then
                    Return Nothing
                Else
                    Return Booker_ContactLK.DisplayName
                End If
            End If
        End Get
    End Property
























#End Region '"Contact Lookup"

#End Region 'Xperios 13.0

End Class
