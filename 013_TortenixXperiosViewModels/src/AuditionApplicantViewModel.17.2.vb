' Resolves the applicant's nullable InterestSource and LeaveReason IDs into lookup view models,
' and exposes display values derived from them. Each resolving getter first checks whether the
' owning collection's parent view model is the matching record type, and if so returns that
' record's lookup directly. Otherwise it searches a lookup list and caches the match in a private
' field. The list comes from the parent collection when there is one, or from the view model
' itself when there is not. The setters write the chosen lookup's ID back and raise a modification
' flag, so DisplayName and Archive follow whatever the getter resolves.
Imports Tortenix.Xperios.Shared.ViewModels

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class AuditionApplicantViewModel


#Region "Methods"





#End Region

#Region "Methods & Functions for correct Access of Stuffs (readOnly, Invisible, (...)"

#Region "InvoiceTransID"














#End Region

#Region "InterestSource"

    ''' <summary>
    ''' Holds the last resolved lookup. The getter re-checks it on every read and treats it as valid
    ''' only while its ID equals InterestSource.
    ''' </summary>
    Private m_InterestSource_InterestSourceLK As LKInterestSourceViewModel
    Public Property InterestSource_InterestSourceLK As LKInterestSourceViewModel
        Get
            If Not InterestSource.HasValue Then
                Return Nothing
            Else
                ' The match uses GetType Is, so it holds only for exactly InterestSourceViewModel
                ' and not for a subclass. That parent's lookup is returned without comparing IDs
                ' and without filling the cache.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(InterestSourceViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, InterestSourceViewModel).LKInterestSourceViewModel
                Else
                    ' A missing lookup list gives Nothing here, before the For Each below could
                    ' run over it.
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.InterestSourceLK Is Nothing Then Return Nothing
                    If ParentCollection Is Nothing AndAlso InterestSourceLK Is Nothing Then Return Nothing

                    ' The cache is reused while its ID still equals InterestSource. Otherwise it
                    ' is cleared and the list scanned again. OrElse keeps .ID from being read on
                    ' Nothing.
                    If m_InterestSource_InterestSourceLK Is Nothing OrElse
                       m_InterestSource_InterestSourceLK.ID <> InterestSource Then
                        m_InterestSource_InterestSourceLK = Nothing

                        ' When ParentCollection is set, its list is searched and the view model's
                        ' own InterestSourceLK is ignored. For example, with InterestSource = 4
                        ' and list IDs 2, 4, 4, the first 4 is kept. With no match the cache stays
                        ' Nothing, so the next read scans the list again.
                        If ParentCollection IsNot Nothing Then
                            For Each loopLKViewModel In ParentCollection.InterestSourceLK
                                If loopLKViewModel.ID = InterestSource Then
                                    m_InterestSource_InterestSourceLK = loopLKViewModel
                                    Exit For
                                End If
                            Next
                        Else
                            For Each loopLKViewModel In InterestSourceLK
                                If loopLKViewModel.ID = InterestSource Then
                                    m_InterestSource_InterestSourceLK = loopLKViewModel
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    Return m_InterestSource_InterestSourceLK
                End If
            End If
        End Get

        Set(value As LKInterestSourceViewModel)
            ' Nothing is stored as given. That clears the cache but leaves InterestSource
            ' unchanged and raises no modification flag.
            m_InterestSource_InterestSourceLK = value

            ' With InterestSource Nothing, the nullable comparison yields Nothing rather than
            ' True, so the explicit Is Nothing test lets a first assignment through. Setting a
            ' lookup whose ID already equals InterestSource changes nothing.
            If m_InterestSource_InterestSourceLK IsNot Nothing AndAlso
               (InterestSource <> m_InterestSource_InterestSourceLK.ID OrElse
                InterestSource Is Nothing) Then
                InterestSource = m_InterestSource_InterestSourceLK.ID

                ' An attached item reports the change on its ParentCollection rather than on
                ' itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property InterestSource_DisplayName As String
        Get
            ' Design mode returns a fixed placeholder so nothing is resolved.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Yields Nothing whenever the lookup cannot be resolved.
                Return InterestSource_InterestSourceLK?.DisplayName
            End If
        End Get
    End Property




    <VSEditor("tblInterestSource", "Archive")>
    Public ReadOnly Property InterestSource_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' An unresolved lookup counts as not archived.
                Return If(InterestSource_InterestSourceLK?.Archive, False)
            End If
        End Get
    End Property



#End Region

#Region "LeaveReason"

    Private m_LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
    ''' <summary>
    ''' Works the same way as InterestSource_InterestSourceLK, but uses LeaveReason, the
    ''' LeaveReasonLK lists and a LeaveReasonViewModel parent for the shortcut.
    ''' </summary>
    Public Property LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
        Get
            If Not LeaveReason.HasValue Then
                Return Nothing
            Else
                ' Exact type match only; the parent's lookup is returned without an ID check or
                ' caching.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(LeaveReasonViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, LeaveReasonViewModel).LKLeaveReasonViewModel
                Else
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.LeaveReasonLK Is Nothing Then Return Nothing
                    If ParentCollection Is Nothing AndAlso LeaveReasonLK Is Nothing Then Return Nothing

                    ' The cached lookup is reused while its ID matches LeaveReason. Otherwise it is
                    ' cleared and the list scanned again.
                    If m_LeaveReason_LeaveReasonLK Is Nothing OrElse
                       m_LeaveReason_LeaveReasonLK.ID <> LeaveReason Then
                        m_LeaveReason_LeaveReasonLK = Nothing

                        If ParentCollection IsNot Nothing Then
                            For Each loopLKViewModel In ParentCollection.LeaveReasonLK
                                If loopLKViewModel.ID = LeaveReason Then
                                    m_LeaveReason_LeaveReasonLK = loopLKViewModel
                                    Exit For
                                End If
                            Next
                        Else
                            For Each loopLKViewModel In LeaveReasonLK
                                If loopLKViewModel.ID = LeaveReason Then
                                    m_LeaveReason_LeaveReasonLK = loopLKViewModel
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    Return m_LeaveReason_LeaveReasonLK
                End If
            End If
        End Get

        Set(value As LKLeaveReasonViewModel)
            m_LeaveReason_LeaveReasonLK = value

            ' Same write rule as for InterestSource. A first assignment onto a Nothing LeaveReason
            ' passes through the Is Nothing test, and a Nothing value only clears the cache.
            If m_LeaveReason_LeaveReasonLK IsNot Nothing AndAlso
               (LeaveReason <> m_LeaveReason_LeaveReasonLK.ID OrElse
                LeaveReason Is Nothing) Then
                LeaveReason = m_LeaveReason_LeaveReasonLK.ID

                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property LeaveReason_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Returns Nothing when LeaveReason has no value or no matching lookup exists.
                Return LeaveReason_LeaveReasonLK?.DisplayName
            End If
        End Get
    End Property





















#End Region

#End Region

End Class
