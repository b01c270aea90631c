' Maps this member's Remission ID to a matching LKRemissionViewModel and exposes that item's
' display name. The getter first defers to the parent's own lookup when the parent is a
' RemissionViewModel. Otherwise it searches the parent collection's RemissionLK list, or the
' member's own list when it has no parent collection, and caches the hit in
' m_Remission_RemissionLK. The setter writes the chosen item's ID back into Remission and flags
' the change.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

#Region "ConsentGiven2"




#End Region

#Region "ConsentGiven3"




#End Region

#Region "ConsentGiven4"




#End Region

#Region "ConsentGiven5"




#End Region

#Region "ConsentGiven6"




#End Region

#Region "Remission_RemissionLK"

    Public Property Remission_RemissionLK As LKRemissionViewModel
        Get
            If Remission Is Nothing Then Return Nothing
            ' The check is an exact type match, so a subclass of RemissionViewModel falls through
            ' to the list search.
            If Not ParentCollection Is Nothing AndAlso
                Not ParentCollection.ParentUpdateableViewModel Is Nothing AndAlso
                ParentCollection.ParentUpdateableViewModel.GetType Is GetType(RemissionViewModel) Then Return CType(ParentCollection.ParentUpdateableViewModel, RemissionViewModel).LKRemissionViewModel
            If Not ParentCollection Is Nothing AndAlso ParentCollection.RemissionLK Is Nothing Then Return Nothing
            If ParentCollection Is Nothing AndAlso RemissionLK Is Nothing Then Return Nothing
            ' The cached item is reused only while its ID still equals Remission, so a changed ID
            ' forces a fresh search.
            If Not m_Remission_RemissionLK Is Nothing AndAlso m_Remission_RemissionLK.ID = Remission Then GoTo ReadMVM
            ' The cache is cleared first so that an ID with no match in the list returns Nothing.
            m_Remission_RemissionLK = Nothing
            If Not ParentCollection Is Nothing Then
                ' The first item with a matching ID wins, so duplicate IDs resolve to the earliest
                ' one.
                For Each MVM In ParentCollection.RemissionLK
                    If MVM.ID = Remission Then
                        m_Remission_RemissionLK = MVM
                        Exit For
                    End If
                Next
            Else
                For Each MVM In Me.RemissionLK
                    If MVM.ID = Remission Then
                        m_Remission_RemissionLK = MVM
                        Exit For
                    End If
                Next
            End If
ReadMVM:
            Return m_Remission_RemissionLK
        End Get
        Set(value As LKRemissionViewModel)
            m_Remission_RemissionLK = value
            ' Assigning Nothing clears only the cache and leaves the Remission ID unchanged.
            If m_Remission_RemissionLK Is Nothing Then Return
            ' When Remission is Nothing, the nullable comparison yields Nothing, which If treats
            ' as False, so the HasValue test is what catches an unset ID.
            If Remission <> m_Remission_RemissionLK.ID OrElse Not Remission.HasValue Then
                Remission = m_Remission_RemissionLK.ID
                ' An attached member marks its parent collection as modified instead of itself.
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Remission_DisplayName As String
        Get
            ' In design mode, a fixed placeholder is returned without any lookup.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim mvm = Remission_RemissionLK
            If mvm Is Nothing Then Return Nothing
            Return mvm.DisplayName
        End Get
    End Property

#End Region

#Region "Remission_RemissionDsc"




#End Region

#Region "Remission_RemissionFullDsc"




#End Region

#Region "Remission_RemissionType"







#End Region

#Region "Remission_RemissionValue"





#End Region

#Region "Remission_AvailableOnline"




#End Region

#Region "Remission_AvailableForSchoolsPortal"




#End Region

#Region "Remission_RequestEvidence"




#End Region

#Region "Remission_Funding"




#End Region

#Region "Remission_ServiceTypeCategoryGroup"





#End Region

End Class
