' Turns the invoice line's nullable ID fields Bursary1, Bursary2 and DiscountCodeID into lookup
' view models, and exposes each one's display name and, for bursaries, its archive flag. Each
' lookup getter first defers to the owning collection's parent view model when that parent is of
' the matching type. Otherwise it searches a lookup list and caches the hit in a backing field.
' The list comes from the collection when the line has one, or from the line itself when it has
' none. Setters write the chosen item's ID back and raise the Modified flag on the collection or
' the line. The display and archive properties read through those getters.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel

#Region "LookUp Values"
    ''' <summary>
    ''' Resolves Bursary1 to its lookup item. It returns Nothing when Bursary1 is Nothing or when
    ''' the list to search is Nothing.
    ''' </summary>
    Public Property Bursary1_BursaryLK() As LKBursaryViewModel
        Get
            If Bursary1 IsNot Nothing Then
                ' The type test uses exact type equality, so only a parent whose runtime type is
                ' BursaryViewModel itself takes this branch. That branch returns the parent's own
                ' lookup whatever Bursary1 holds.
                If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType = GetType(BursaryViewModel) Then
                    Return (CType(ParentCollection.ParentUpdateableViewModel, BursaryViewModel)).LKBursaryViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cached item is reused only while its ID still equals Bursary1, which
                    ' spares a linear scan on every binding read.
                    If m_Bursary1_BursaryLK IsNot Nothing AndAlso m_Bursary1_BursaryLK.ID = Bursary1 Then
                        'Do Nothing
                    ElseIf ParentCollection IsNot Nothing Then
                        ' The scan stops at the first item whose ID matches. Any later item with
                        ' the same ID is never returned.
                        For Each item As LKBursaryViewModel In ParentCollection.BursaryLK
                            If item.ID = Bursary1 Then
                                m_Bursary1_BursaryLK = item
                                Exit For
                            End If
                        Next
                    Else
                        For Each item As LKBursaryViewModel In BursaryLK
                            If item.ID = Bursary1 Then
                                m_Bursary1_BursaryLK = item
                                Exit For
                            End If
                        Next
                    End If
                    ' Worked example: Bursary1 is 5 and the cache holds the item with ID 3. The
                    ' scan finds and caches the item with ID 5, and the next read with Bursary1
                    ' still 5 returns it without scanning.
                    Return m_Bursary1_BursaryLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKBursaryViewModel)
            ' Assigning Nothing only clears the cache and leaves Bursary1 untouched. The next read
            ' therefore looks the item up again from the current ID.
            m_Bursary1_BursaryLK = value
            If m_Bursary1_BursaryLK IsNot Nothing Then
                ' AndAlso binds tighter than OrElse, so the ID is written when it differs from the
                ' item's ID or when it is Nothing. Reassigning the item already selected changes
                ' nothing and raises no Modified flag.
                If Bursary1 IsNot Nothing AndAlso Bursary1 <> m_Bursary1_BursaryLK.ID OrElse Bursary1 Is Nothing Then
                    Bursary1 = m_Bursary1_BursaryLK.ID
                    ' For an attached line, the change is flagged on the owning collection rather
                    ' than on the line.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' In design mode a fixed placeholder is returned so that no lookup is attempted.
    ''' </summary>
    Public ReadOnly Property Bursary1_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Bursary1_BursaryLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads the archive flag through Bursary1_BursaryLK, so the same parent, collection and cache
    ''' rules decide which item is consulted.
    ''' </summary>
    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary1_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Bursary1_BursaryLK?.Archive
            End If
        End Get
    End Property
    ''' <summary>
    ''' Mirrors Bursary1_BursaryLK for Bursary2. It keeps its own cache, so the two slots can hold
    ''' different items from the same bursary list.
    ''' </summary>
    Public Property Bursary2_BursaryLK() As LKBursaryViewModel
        Get
            If Bursary2 IsNot Nothing Then
                If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType = GetType(BursaryViewModel) Then
                    Return (CType(ParentCollection.ParentUpdateableViewModel, BursaryViewModel)).LKBursaryViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
                    Return Nothing
                Else
                    If m_Bursary2_BursaryLK IsNot Nothing AndAlso m_Bursary2_BursaryLK.ID = Bursary2 Then
                        'Do Nothing
                    ElseIf ParentCollection IsNot Nothing Then
                        For Each item As LKBursaryViewModel In ParentCollection.BursaryLK
                            If item.ID = Bursary2 Then
                                m_Bursary2_BursaryLK = item
                                Exit For
                            End If
                        Next
                    Else
                        For Each item As LKBursaryViewModel In BursaryLK
                            If item.ID = Bursary2 Then
                                m_Bursary2_BursaryLK = item
                                Exit For
                            End If
                        Next
                    End If
                    Return m_Bursary2_BursaryLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKBursaryViewModel)
            ' As with Bursary1, setting Nothing clears only the cache and leaves Bursary2 as it
            ' was.
            m_Bursary2_BursaryLK = value
            If m_Bursary2_BursaryLK IsNot Nothing Then
                If Bursary2 IsNot Nothing AndAlso Bursary2 <> m_Bursary2_BursaryLK.ID OrElse Bursary2 Is Nothing Then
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

    ''' <summary>
    ''' Design mode shows the placeholder. Otherwise the name comes from the resolved Bursary2 item,
    ''' and it is Nothing when no item is resolved.
    ''' </summary>
    Public ReadOnly Property Bursary2_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Bursary2_BursaryLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary2_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Bursary2_BursaryLK?.Archive
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same resolution as the bursary lookups, but keyed by DiscountCodeID. It defers to a
    ''' DiscountCodeViewModel parent and searches the DiscountCodeLK lists.
    ''' </summary>
    Public Property DiscountCodeID_DiscountCodeLK() As LKDiscountCodeViewModel
        Get
            If DiscountCodeID IsNot Nothing Then
                If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType = GetType(DiscountCodeViewModel) Then
                    Return (CType(ParentCollection.ParentUpdateableViewModel, DiscountCodeViewModel)).LKDiscountCodeViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.DiscountCodeLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso DiscountCodeLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cache is valid only while its ID matches DiscountCodeID. Otherwise one
                    ' of the two lists below is scanned.
                    If m_DiscountCodeID_DiscountCodeLK IsNot Nothing AndAlso m_DiscountCodeID_DiscountCodeLK.ID = DiscountCodeID Then
                        'Do Nothing
                    ElseIf ParentCollection IsNot Nothing Then
                        For Each item As LKDiscountCodeViewModel In ParentCollection.DiscountCodeLK
                            If item.ID = DiscountCodeID Then
                                m_DiscountCodeID_DiscountCodeLK = item
                                Exit For
                            End If
                        Next
                    Else
                        For Each item As LKDiscountCodeViewModel In DiscountCodeLK
                            If item.ID = DiscountCodeID Then
                                m_DiscountCodeID_DiscountCodeLK = item
                                Exit For
                            End If
                        Next
                    End If
                    Return m_DiscountCodeID_DiscountCodeLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKDiscountCodeViewModel)
            m_DiscountCodeID_DiscountCodeLK = value
            If m_DiscountCodeID_DiscountCodeLK IsNot Nothing Then
                ' DiscountCodeID is written, and Modified raised, only when it is Nothing or
                ' differs from the selected item's ID.
                If DiscountCodeID IsNot Nothing AndAlso DiscountCodeID <> m_DiscountCodeID_DiscountCodeLK.ID OrElse DiscountCodeID Is Nothing Then
                    DiscountCodeID = m_DiscountCodeID_DiscountCodeLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Discount codes expose only a display name here and have no archive property.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return DiscountCodeID_DiscountCodeLK?.DisplayName
            End If
        End Get
    End Property

#End Region

End Class
