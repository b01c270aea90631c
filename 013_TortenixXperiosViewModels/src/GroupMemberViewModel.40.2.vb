' Resolves three ID properties (InterestSource, LeaveReason and AdditionalInformationForm) into
' their matching lookup view models, and derives display names and archive flags from those
' lookups. Each lookup getter works in the same order. It first returns Nothing when the ID is
' Nothing. It then uses the owning parent view model's lookup when that owner has the exact
' matching type. Otherwise it searches a lookup list and caches the found item in a backing field.
' Each setter stores the lookup, copies its ID back when the ID changed, and marks the change on
' the parent collection when attached, or on the member itself otherwise. The display and archive
' properties read through these getters, so they follow the same search.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ViewModels.TortenixXperiosEnums

Partial Public Class GroupMemberViewModel

    ''' <summary>
    ''' Read by InterestSource_DisplayName and InterestSource_Archive, so any change to the search
    ''' order here changes what those show.
    ''' </summary>
    Public Property InterestSource_InterestSourceLK As LKInterestSourceViewModel
        Get
            'do we have an Interest Source?
            If InterestSource Is Nothing = True Then
                Return Nothing
            End If
            ' The owner's lookup wins even if its ID differs from InterestSource, because no ID
            ' comparison is made on this path.
            If ParentCollection?.ParentUpdateableViewModel IsNot Nothing _
                    AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(InterestSourceViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, InterestSourceViewModel).LKInterestSourceViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.InterestSourceLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso InterestSourceLK Is Nothing Then
                Return Nothing
            End If
            ' The cache is reused while its ID still equals InterestSource. For example, if the
            ' cache holds ID 3 and InterestSource is now 5, the cache is cleared and the list is
            ' searched; if no item has ID 5, the result is Nothing.
            If m_InterestSource_InterestSourceLK Is Nothing OrElse m_InterestSource_InterestSourceLK.ID <> InterestSource Then
                m_InterestSource_InterestSourceLK = Nothing
                If ParentCollection IsNot Nothing Then
                    ' The parent collection's list is used whenever a parent exists, and the
                    ' member's own InterestSourceLK only when it is standalone; on duplicate IDs
                    ' the first item found wins.
                    For Each item In ParentCollection.InterestSourceLK
                        If item.ID = InterestSource Then
                            m_InterestSource_InterestSourceLK = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item In InterestSourceLK
                        If item.ID = InterestSource Then
                            m_InterestSource_InterestSourceLK = item
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_InterestSource_InterestSourceLK
        End Get
        Set(value As LKInterestSourceViewModel)
            ' Setting Nothing only clears the cache and leaves InterestSource unchanged.
            m_InterestSource_InterestSourceLK = value
            If m_InterestSource_InterestSourceLK IsNot Nothing Then
                ' The second test covers an ID of Nothing. If InterestSource is Nothing and the
                ' lookup ID is 4, the comparison gives no True result on its own, so the Is
                ' Nothing test is what makes the ID get assigned.
                Dim test = InterestSource <> m_InterestSource_InterestSourceLK.ID OrElse InterestSource Is Nothing
                If test Then
                    InterestSource = m_InterestSource_InterestSourceLK.ID
                    ' When Attached is True, ParentCollection is dereferenced directly, so an
                    ' attached member is expected to have a parent collection.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property InterestSource_DisplayName As String
        Get
            ' In design mode a fixed placeholder is returned without resolving the lookup.
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                Return InterestSource_InterestSourceLK?.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblInterestSource", "Archive")>
    Public ReadOnly Property InterestSource_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return InterestSource_InterestSourceLK?.Archive
        End Get
    End Property

    ''' <summary>
    ''' Resolved in the same order as the Interest Source lookup: check the ID, then the owning
    ''' LeaveReasonViewModel, then the lookup list.
    ''' </summary>
    Public Property LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
        Get
            'do we have an Leave Reason?
            If LeaveReason Is Nothing = True Then
                Return Nothing
            End If
            If ParentCollection?.ParentUpdateableViewModel IsNot Nothing _
                    AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(LeaveReasonViewModel) Then
                ' The exact type test means only an owner whose runtime type is
                ' LeaveReasonViewModel supplies the lookup here.
                Return CType(ParentCollection.ParentUpdateableViewModel, LeaveReasonViewModel).LKLeaveReasonViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.LeaveReasonLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso LeaveReasonLK Is Nothing Then
                Return Nothing
            End If
            ' A search is made only when nothing is cached or the cached ID no longer matches
            ' LeaveReason.
            If m_LeaveReason_LeaveReasonLK Is Nothing OrElse m_LeaveReason_LeaveReasonLK.ID <> LeaveReason Then
                If ParentCollection IsNot Nothing Then
                    For Each item In ParentCollection.LeaveReasonLK
                        If item.ID = LeaveReason Then
                            m_LeaveReason_LeaveReasonLK = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item In LeaveReasonLK
                        If item.ID = LeaveReason Then
                            m_LeaveReason_LeaveReasonLK = item
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_LeaveReason_LeaveReasonLK
        End Get
        Set(value As LKLeaveReasonViewModel)
            ' Assigning the same lookup again leaves LeaveReason and the Modified flags untouched,
            ' because the test below is then False.
            m_LeaveReason_LeaveReasonLK = value
            If m_LeaveReason_LeaveReasonLK IsNot Nothing Then
                Dim test = LeaveReason <> m_LeaveReason_LeaveReasonLK.ID OrElse LeaveReason Is Nothing
                If test Then
                    LeaveReason = m_LeaveReason_LeaveReasonLK.ID
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing outside design mode when no lookup is resolved for LeaveReason.
    ''' </summary>
    Public ReadOnly Property LeaveReason_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                Return LeaveReason_LeaveReasonLK?.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblLeaveReason", "Archive")>
    Public ReadOnly Property LeaveReason_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return LeaveReason_LeaveReasonLK?.Archive
        End Get
    End Property

    ''' <summary>
    ''' Resolved against TortenixFormLK lists; the ID it matches is AdditionalInformationForm.
    ''' </summary>
    Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            'do we have an Additional Information Form?
            If AdditionalInformationForm Is Nothing = True Then
                Return Nothing
            End If
            ' The type check is exact, so a subclass of TortenixFormViewModel does not match.
            ' When the owner is that view model, its lookup is returned without comparing IDs,
            ' and this takes priority over the list checks below.
            If ParentCollection?.ParentUpdateableViewModel IsNot Nothing _
                    AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(TortenixFormViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, TortenixFormViewModel).LKTortenixFormViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then
                Return Nothing
            End If
            ' Cached between reads; the list search runs again only after
            ' AdditionalInformationForm changes or the cache is empty.
            If m_AdditionalInformationForm_TortenixFormLK Is Nothing OrElse m_AdditionalInformationForm_TortenixFormLK.ID <> AdditionalInformationForm Then
                If ParentCollection IsNot Nothing Then
                    ' The first item whose ID equals AdditionalInformationForm is taken and the
                    ' loop stops.
                    For Each item In ParentCollection.TortenixFormLK
                        If item.ID = AdditionalInformationForm Then
                            m_AdditionalInformationForm_TortenixFormLK = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item In TortenixFormLK
                        If item.ID = AdditionalInformationForm Then
                            m_AdditionalInformationForm_TortenixFormLK = item
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_AdditionalInformationForm_TortenixFormLK
        End Get
        Set(value As LKTortenixFormViewModel)
            ' The setter keeps the given object even when AdditionalInformationForm already holds
            ' its ID.
            m_AdditionalInformationForm_TortenixFormLK = value
            If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing Then
                Dim test = AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID OrElse AdditionalInformationForm Is Nothing
                If test Then
                    AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
                    ' The modified flag goes to the parent collection for attached members, so the
                    ' collection tracks the change instead of the member.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reads through AdditionalInformationForm_TortenixFormLK, so it yields Nothing whenever that
    ''' getter does.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                Return AdditionalInformationForm_TortenixFormLK?.DisplayName
            End If
        End Get
    End Property

End Class
