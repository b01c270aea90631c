' Exposes a debtor archive flag and a discount code lookup for an applicant in a partial view
' model. The discount code getter resolves the lookup entry whose ID equals DiscountCodeID and
' caches it. It searches the parent collection's list when there is a parent collection, or else
' the item's own list. The setter writes the chosen entry's ID back and raises the modified flag.
' The display name reads through that getter.
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models
Imports Zendevio.Models

Partial Public Class ExamSessionApplicantViewModel

#Region "Current Debtor"
















#Region "Communications"

#End Region

    <Core.VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Return Me.Debtor_DebtorLK?.Archive
        End Get
    End Property

#End Region

#Region "Discount Code"

    Public Property DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
        Get
            If Not DiscountCodeID Is Nothing Then
                ' When the parent updateable view model is exactly DiscountCodeViewModel, with a
                ' subclass not matching GetType, its own lookup entry is returned without
                ' searching.
                If Not Me.ParentCollection Is Nothing AndAlso Not Me.ParentCollection.ParentUpdateableViewModel Is Nothing AndAlso (CObj(Me.ParentCollection.ParentUpdateableViewModel)).GetType Is GetType(DiscountCodeViewModel) Then Return CType(Me.ParentCollection.ParentUpdateableViewModel, DiscountCodeViewModel).LKDiscountCodeViewModel
                ' No lookup list loaded means no entry can be resolved, so Nothing is returned.
                If Not Me.ParentCollection Is Nothing AndAlso Me.ParentCollection.DiscountCodeLK Is Nothing Then Return Nothing
                If Me.ParentCollection Is Nothing AndAlso Me.DiscountCodeLK Is Nothing Then Return Nothing
                If Not m_DiscountCodeID_DiscountCodeLK Is Nothing Then
                    ' A cached entry whose ID no longer matches DiscountCodeID is discarded so the
                    ' scan below can replace it.
                    If m_DiscountCodeID_DiscountCodeLK.ID <> Me.DiscountCodeID Then
                        m_DiscountCodeID_DiscountCodeLK = Nothing
                    End If
                End If
                If Not Me.ParentCollection Is Nothing Then
                    ' Linear scan where the first entry with a matching ID wins.
                    For Each val As LKDiscountCodeViewModel In Me.ParentCollection.DiscountCodeLK
                        If val.ID = Me.DiscountCodeID Then
                            m_DiscountCodeID_DiscountCodeLK = val
                            Exit For
                        End If
                    Next
                Else
                    For Each val As LKDiscountCodeViewModel In Me.DiscountCodeLK
                        If val.ID = Me.DiscountCodeID Then
                            m_DiscountCodeID_DiscountCodeLK = val
                            Exit For
                        End If
                    Next
                End If
                Return m_DiscountCodeID_DiscountCodeLK
            End If
            Return Nothing
        End Get
        Set(value As LKDiscountCodeViewModel)
            ' Assigning Nothing clears only the cache and leaves DiscountCodeID as it was.
            m_DiscountCodeID_DiscountCodeLK = value
            If Not m_DiscountCodeID_DiscountCodeLK Is Nothing Then
                Dim set_Modified As Boolean? = (Me.DiscountCodeID <> m_DiscountCodeID_DiscountCodeLK.ID)
                ' Comparing with a Nothing DiscountCodeID yields Nothing rather than True. For
                ' example, Nothing versus ID 5 gives Nothing, so it is forced to True here.
                If Me.DiscountCodeID Is Nothing Then set_Modified = True
                If set_Modified Then
                    Me.DiscountCodeID = m_DiscountCodeID_DiscountCodeLK.ID
                    ' An attached item flags its parent collection as modified instead of itself.
                    If Me.Attached Then Me.ParentCollection.Modified = True Else Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeID_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return Me.DiscountCodeID_DiscountCodeLK?.DisplayName
        End Get
    End Property






#End Region

    End Class
