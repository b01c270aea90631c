' Adds lookup properties to the applicant view model that turn stored bursary and venue contact
' IDs into lookup view models, and expose those lookups' display names and archive flags. Each
' lookup property keeps a private cached field. The getter reuses the cache while its ID still
' matches and otherwise searches again. Writing a lookup copies its ID back into the key property
' and flags the owning collection, or the item itself, as modified. The display-name and archive
' properties read through the lookup getters, so they follow the same resolution.
Option Strict On
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class TuitionApplicantViewModel

    Public Property Bursary1_BursaryLK As LKBursaryViewModel
        Get
            If Bursary1 IsNot Nothing Then
                ' The exact type test (GetType Is) matches only a BursaryViewModel owner, not a
                ' subclass. When it matches, the owner's own lookup is returned whatever ID
                ' Bursary1 holds, and the cache is neither read nor written.
                If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection?.ParentUpdateableViewModel.GetType Is GetType(BursaryViewModel) Then
                    Return DirectCast(ParentCollection?.ParentUpdateableViewModel, BursaryViewModel).LKBursaryViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
                    Return Nothing
                Else
                    ' A cache hit needs the ID to still equal Bursary1. If Bursary1 changes from 5
                    ' to 7, the cached item with ID 5 fails this test and a new search runs.
                    If m_Bursary1_BursaryLK IsNot Nothing AndAlso
                        (m_Bursary1_BursaryLK.ID = Bursary1) Then
                    Else
                        m_Bursary1_BursaryLK = Nothing
                        If ParentCollection IsNot Nothing Then
                            ' The collection's shared list is searched when there is a collection,
                            ' otherwise this item's own BursaryLK list. The first item with a
                            ' matching ID wins.
                            For Each item In ParentCollection.BursaryLK
                                If item.ID = Bursary1 Then
                                    m_Bursary1_BursaryLK = item
                                    Exit For
                                End If
                            Next
                        Else
                            For Each item In BursaryLK
                                If item.ID = Bursary1 Then
                                    m_Bursary1_BursaryLK = item
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    ' When the search finds no match, the field is left as Nothing.
                    Return m_Bursary1_BursaryLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKBursaryViewModel)
            ' The value is stored before it is checked. Assigning Nothing clears the cache but
            ' leaves Bursary1 and the modified flags untouched.
            m_Bursary1_BursaryLK = value
            If m_Bursary1_BursaryLK IsNot Nothing AndAlso
                (Bursary1 <> m_Bursary1_BursaryLK.ID OrElse Bursary1 Is Nothing) Then
                Bursary1 = m_Bursary1_BursaryLK.ID
                ' An attached item reports its change through its collection's Modified flag. A
                ' detached item flags itself.
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property Bursary1_DisplayName As String
        Get
            ' In design mode a fixed placeholder is shown instead of triggering a lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            ElseIf Bursary1_BursaryLK Is Nothing Then
                Return Nothing
            Else
                Return Bursary1_BursaryLK.DisplayName
            End If
        End Get
    End Property




    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary1_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf Bursary1_BursaryLK Is Nothing Then
                ' In a Boolean property Nothing converts to False, so a missing lookup and an
                ' unarchived bursary read the same.
                Return Nothing
            Else
                Return Bursary1_BursaryLK.Archive
            End If
        End Get
    End Property




    Public Property Bursary2_BursaryLK As LKBursaryViewModel
        Get
            If Bursary2 IsNot Nothing Then
                If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection?.ParentUpdateableViewModel.GetType Is GetType(BursaryViewModel) Then
                    ' Same resolution as Bursary1_BursaryLK, keyed on Bursary2, with the same
                    ' exact-type owner shortcut.
                    Return DirectCast(ParentCollection?.ParentUpdateableViewModel, BursaryViewModel).LKBursaryViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
                    Return Nothing
                Else
                    If m_Bursary2_BursaryLK IsNot Nothing AndAlso
                        (m_Bursary2_BursaryLK.ID = Bursary2) Then
                    Else
                        ' On a cache miss the field is not cleared before this search. If nothing
                        ' matches, the getter returns whatever the field already held.
                        If ParentCollection IsNot Nothing Then
                            For Each item In ParentCollection.BursaryLK
                                If item.ID = Bursary2 Then
                                    m_Bursary2_BursaryLK = item
                                    Exit For
                                End If
                            Next
                        Else
                            For Each item In BursaryLK
                                If item.ID = Bursary2 Then
                                    m_Bursary2_BursaryLK = item
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_Bursary2_BursaryLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKBursaryViewModel)
            m_Bursary2_BursaryLK = value
            If m_Bursary2_BursaryLK IsNot Nothing AndAlso
                (Bursary2 <> m_Bursary2_BursaryLK.ID OrElse Bursary2 Is Nothing) Then
                Bursary2 = m_Bursary2_BursaryLK.ID
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property Bursary2_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            ElseIf Bursary2_BursaryLK Is Nothing Then
                Return Nothing
            Else
                Return Bursary2_BursaryLK.DisplayName
            End If
        End Get
    End Property




    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary2_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf Bursary2_BursaryLK Is Nothing Then
                ' Nothing becomes False here as well.
                Return Nothing
            Else
                Return Bursary2_BursaryLK.Archive
            End If
        End Get
    End Property





    Public Property VenueContactID_ContactLK As LKContactViewModel
        Get
            If VenueContactID <> Nothing Then
                If m_VenueContactID_ContactLK Is Nothing OrElse m_VenueContactID_ContactLK.ID <> VenueContactID Then
                    ' The loader runs on a background task that is not awaited. This read returns
                    ' the field as it is now, which may be Nothing or an earlier contact whose ID
                    ' no longer matches. Each read before the field changes starts another task.
                    Task.Run(Async Function()
                                 Await EnsureVenueContactID_ContactLKLoadedAsync()
                             End Function)
                End If

                Return m_VenueContactID_ContactLK
            Else
                ' When VenueContactID is empty, the cache is cleared so a stale contact is never
                ' returned.
                m_VenueContactID_ContactLK = Nothing
                Return m_VenueContactID_ContactLK
            End If


        End Get
        Set(value As LKContactViewModel)
            m_VenueContactID_ContactLK = value
            ' Unlike the bursary setters, there is no separate Is Nothing test, so the ID is
            ' copied only when the comparison yields True.
            If m_VenueContactID_ContactLK IsNot Nothing AndAlso VenueContactID <> m_VenueContactID_ContactLK.ID Then
                VenueContactID = m_VenueContactID_ContactLK.ID
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property VenueContactID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            ElseIf VenueContactID_ContactLK Is Nothing Then
                Return Nothing
            Else
                Return VenueContactID_ContactLK.DisplayName
            End If
        End Get
    End Property



























End Class
