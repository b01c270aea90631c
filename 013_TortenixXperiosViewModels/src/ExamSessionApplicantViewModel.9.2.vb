' Resolves the Bursary2 and Booker foreign-key IDs of an applicant into lookup view models and
' exposes values read from those lookups. Bursary2 is found by scanning a lookup list. The list
' comes from the parent collection when there is one and from the object's own BursaryLK
' otherwise, unless the parent is a BursaryViewModel, whose own lookup is returned directly.
' Booker only returns its cached lookup; when that does not match the ID, it starts a background
' task that clears the cache if it is still unchanged. Both setters copy the chosen lookup's ID
' back into the key and flag the change on the parent collection when attached, or on the object
' itself.
Partial Public Class ExamSessionApplicantViewModel

#Region "Public Properties"

#Region "Bursary2_BursaryLK"
    Dim m_Bursary2_BursaryLK As LKBursaryViewModel
    Public Property Bursary2_BursaryLK As LKBursaryViewModel
        Get
            If Not Bursary2.HasValue Then Return Nothing
            ' The type test is exact, so a subclass of BursaryViewModel falls through to the list
            ' search; this branch ignores the Bursary2 value beyond checking that it has one.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(BursaryViewModel) Then
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, BursaryViewModel).LKBursaryViewModel
            End If
            If ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                Return Nothing
            End If
            If ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
                Return Nothing
            End If
            ' A cached lookup whose ID no longer matches is dropped first, so with Bursary2 = 5
            ' and a cached ID of 3 the getter returns the list item with ID 5, or Nothing if the
            ' list has none.
            If m_Bursary2_BursaryLK IsNot Nothing AndAlso
                m_Bursary2_BursaryLK.ID <> Bursary2 Then
                m_Bursary2_BursaryLK = Nothing
            End If
            If ParentCollection IsNot Nothing Then
                For Each itm In ParentCollection.BursaryLK
                    If itm.ID = Bursary2 Then
                        m_Bursary2_BursaryLK = itm
                        Exit For
                    End If
                Next
            Else
                For Each itm In BursaryLK
                    If itm.ID = Bursary2 Then
                        m_Bursary2_BursaryLK = itm
                        Exit For
                    End If
                Next
            End If
            Return m_Bursary2_BursaryLK
        End Get
        Set(value As LKBursaryViewModel)
            m_Bursary2_BursaryLK = value
            If m_Bursary2_BursaryLK IsNot Nothing Then
                ' Comparing a Nothing Bursary2 to an ID gives Nothing, which If treats as False,
                ' so the HasValue test is what lets a first assignment set the key; assigning
                ' Nothing leaves Bursary2 and the modified flags untouched.
                If Bursary2 <> m_Bursary2_BursaryLK.ID OrElse Not Bursary2.HasValue Then
                    Bursary2 = m_Bursary2_BursaryLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Bursary2_DisplayName As String
        Get
            ' In design mode a fixed label is shown without resolving the lookup.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim objLkup = Bursary2_BursaryLK
            If objLkup Is Nothing Then Return Nothing
            Return objLkup.DisplayName
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary2_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Dim objLkup = Bursary2_BursaryLK
            If objLkup Is Nothing Then Return False
            Return objLkup.Archive
        End Get
    End Property
#End Region 'Bursary2_BursaryLK


#Region "Booker_ContactLK"
    Private m_Booker_ContactLK As LKContactViewModel
    Public Property Booker_ContactLK As LKContactViewModel
        Get
            If Not Booker.HasValue Then
                m_Booker_ContactLK = Nothing
                Return m_Booker_ContactLK
            End If
            ' On a mismatch the current, stale value is still returned to this caller.
            If m_Booker_ContactLK Is Nothing OrElse
                    m_Booker_ContactLK.ID <> Booker Then
                Dim objStale = m_Booker_ContactLK
                ' The task clears the cache only if no other assignment replaced it meanwhile, and
                ' clearing through the setter with Nothing does not touch Booker or the modified
                ' flags.
                Task.Run(Async Function() As Task
                             'Load Foreign Key Cache
                             If m_Booker_ContactLK Is objStale Then Me.Booker_ContactLK = Nothing
                         End Function)
            End If
            Return m_Booker_ContactLK
        End Get
        Set(value As LKContactViewModel)
            m_Booker_ContactLK = value
            If m_Booker_ContactLK IsNot Nothing Then
                ' The same Nullable rule as for Bursary2 applies: the HasValue test covers an
                ' unset Booker.
                If Booker <> m_Booker_ContactLK.ID OrElse Not Booker.HasValue Then
                    Booker = m_Booker_ContactLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Booker_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim objLkup = Booker_ContactLK
            If objLkup Is Nothing Then Return Nothing
            Return objLkup.DisplayName
        End Get
    End Property
#End Region 'Booker_ContactLK


#End Region 'Public Properties

End Class
