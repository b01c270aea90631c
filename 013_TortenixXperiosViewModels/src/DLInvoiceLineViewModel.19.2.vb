' Resolves lookup-backed values for an invoice line: the archive flag of its service type, and the
' subsidy lookup entry matching its Subsidy ID, with that entry's display name. The subsidy getter
' first tries a parent SubsidyViewModel and then searches a lookup list, caching the match in
' m_Subsidy_SubsidyLK. The setter writes the chosen entry's ID back into Subsidy. Design mode
' yields placeholder values.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
#Region "tblServiceType Fields"












    <VSEditor("tblServiceType", "Archive")>
    Public ReadOnly Property ServiceType_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' False both when no service type lookup resolves and when its Archive value is
            ' Nothing.
            Return If(ServiceType_ServiceTypeLK?.Archive, False)
        End Get
    End Property


#End Region
#Region "tblSubsidy Fields"
    Public Property Subsidy_SubsidyLK As LKSubsidyViewModel
        Get
            If Me.Subsidy.HasValue Then

                ' GetType Is matches only an exact SubsidyViewModel parent, and that parent's
                ' lookup is returned without checking the ID or using the cache.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(SubsidyViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, SubsidyViewModel).LKSubsidyViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.SubsidyLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso Me.SubsidyLK Is Nothing Then
                    Return Nothing
                End If

                If m_Subsidy_SubsidyLK IsNot Nothing Then
                    ' A stale cache is dropped when Subsidy changes, e.g. cached ID 3 with Subsidy
                    ' now 5 triggers a fresh search.
                    If m_Subsidy_SubsidyLK.ID <> Me.Subsidy Then
                        m_Subsidy_SubsidyLK = Nothing
                    Else
                        Return m_Subsidy_SubsidyLK
                    End If
                End If

                ' The collection's list is searched instead of the line's own list; no match
                ' leaves the cache Nothing.
                If ParentCollection IsNot Nothing Then
                    For Each LK As LKSubsidyViewModel In ParentCollection.SubsidyLK
                        If LK.ID = Me.Subsidy Then
                            m_Subsidy_SubsidyLK = LK
                            Exit For
                        End If
                    Next
                Else
                    For Each LK As LKSubsidyViewModel In Me.SubsidyLK
                        If LK.ID = Me.Subsidy Then
                            m_Subsidy_SubsidyLK = LK
                            Exit For
                        End If
                    Next
                End If
            Else
                Return Nothing
            End If
            Return m_Subsidy_SubsidyLK
        End Get
        Set(value As LKSubsidyViewModel)
            m_Subsidy_SubsidyLK = value
            If m_Subsidy_SubsidyLK IsNot Nothing Then
                ' Comparing against a Nothing Subsidy gives Nothing, so OrElse catches the first
                ' assignment; assigning Nothing only clears the cache.
                If Me.Subsidy <> m_Subsidy_SubsidyLK.ID OrElse Me.Subsidy Is Nothing Then
                    Me.Subsidy = m_Subsidy_SubsidyLK.ID
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Subsidy_DisplayName As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Nothing when no subsidy entry resolves.
            Return Subsidy_SubsidyLK?.DisplayName
        End Get
    End Property




#End Region

End Class
