' Adds lookup-backed properties to a hire row: the ResourceGroup and ResourceType keys are
' resolved to lookup view models, and display names and archive flags are read from them. Each
' resolver returns the owning view model's lookup when the row's collection belongs to a view
' model of exactly the matching type. Otherwise it searches the parent collection's lookup list,
' or the row's own list when there is no collection, and caches the match in a backing field.
' Setters write the chosen ID back and flag the collection, or the row, as modified. In design
' mode the derived properties return fixed placeholders instead of touching lookups.
Partial Public Class HireViewModel













    <Tortenix.Core.VSEditor("tblRemission", "Archive")>
    Public ReadOnly Property Remission_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            ' When no remission lookup resolves, the null-conditional access yields no value
            ' rather than throwing.
            Return Me.Remission_RemissionLK?.Archive
        End Get
    End Property






    Public Property ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
        Get
            ' A row with no ResourceGroup key never resolves a lookup, whatever the cache holds.
            If ResourceGroup.HasValue Then
                ' The type check is exact, so a subclass of ResourceGroupViewModel as owner falls
                ' through to the list search.
                If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ResourceGroupViewModel) Then
                    Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, ResourceGroupViewModel).LKResourceGroupViewModel
                ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ResourceGroupLK Is Nothing Then
                    Return Nothing
                ElseIf Me.ParentCollection Is Nothing AndAlso Me.ResourceGroupLK Is Nothing Then
                    Return Nothing
                End If
                ' The cache is dropped when the key has changed. For example, with a cached ID of
                ' 5 and ResourceGroup now 7, the scan below must find the ID 7 entry or the getter
                ' returns Nothing.
                If m_ResourceGroup_ResourceGroupLK IsNot Nothing AndAlso m_ResourceGroup_ResourceGroupLK.ID <> ResourceGroup Then m_ResourceGroup_ResourceGroupLK = Nothing
                If Me.ParentCollection IsNot Nothing Then
                    ' The first entry with a matching ID wins, and the scan refreshes the cache
                    ' even when it already matched.
                    For Each ChildVM In Me.ParentCollection.ResourceGroupLK
                        If ChildVM.ID = ResourceGroup Then
                            m_ResourceGroup_ResourceGroupLK = ChildVM
                            Exit For
                        End If
                    Next
                Else
                    For Each ChildVM In Me.ResourceGroupLK
                        If ChildVM.ID = ResourceGroup Then
                            m_ResourceGroup_ResourceGroupLK = ChildVM
                            Exit For
                        End If
                    Next
                End If
                Return m_ResourceGroup_ResourceGroupLK
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As LKResourceGroupViewModel)
            ' Assigning Nothing only clears the cache. ResourceGroup keeps its value, so the next
            ' get can resolve it again.
            m_ResourceGroup_ResourceGroupLK = value
            If m_ResourceGroup_ResourceGroupLK IsNot Nothing Then
                ' When ResourceGroup has no value, the comparison yields Nothing, which counts as
                ' False. The HasValue test catches that case.
                If ResourceGroup <> m_ResourceGroup_ResourceGroupLK.ID OrElse Not ResourceGroup.HasValue Then
                    ResourceGroup = m_ResourceGroup_ResourceGroupLK.ID
                    ' An attached row reports its change through its collection rather than
                    ' through its own flag.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property ResourceGroup_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Returns Nothing when no lookup resolves.
            Return Me.ResourceGroup_ResourceGroupLK?.DisplayName
        End Get
    End Property
































    <Tortenix.Core.VSEditor("tblResourceGroup", "Archive")>
    Public ReadOnly Property ResourceGroup_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            ' Reads the archive flag of whatever ResourceGroup_ResourceGroupLK resolves.
            Return Me.ResourceGroup_ResourceGroupLK?.Archive
        End Get
    End Property















    ''' <summary>
    ''' Resolves the key the same way as ResourceGroup_ResourceGroupLK, but with ResourceType,
    ''' ResourceTypeViewModel and the ResourceTypeLK lists.
    ''' </summary>
    Public Property ResourceType_ResourceTypeLK As LKResourceTypeViewModel
        Get
            If ResourceType.HasValue Then
                If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ResourceTypeViewModel) Then
                    Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, ResourceTypeViewModel).LKResourceTypeViewModel
                ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ResourceTypeLK Is Nothing Then
                    Return Nothing
                ElseIf Me.ParentCollection Is Nothing AndAlso Me.ResourceTypeLK Is Nothing Then
                    Return Nothing
                End If
                ' A cached lookup whose ID no longer equals ResourceType is discarded before the
                ' search.
                If m_ResourceType_ResourceTypeLK IsNot Nothing AndAlso m_ResourceType_ResourceTypeLK.ID <> ResourceType Then m_ResourceType_ResourceTypeLK = Nothing
                If Me.ParentCollection IsNot Nothing Then
                    For Each ChildVM In Me.ParentCollection.ResourceTypeLK
                        If ChildVM.ID = ResourceType Then
                            m_ResourceType_ResourceTypeLK = ChildVM
                            Exit For
                        End If
                    Next
                Else
                    For Each ChildVM In Me.ResourceTypeLK
                        If ChildVM.ID = ResourceType Then
                            m_ResourceType_ResourceTypeLK = ChildVM
                            Exit For
                        End If
                    Next
                End If
                Return m_ResourceType_ResourceTypeLK
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As LKResourceTypeViewModel)
            m_ResourceType_ResourceTypeLK = value
            If m_ResourceType_ResourceTypeLK IsNot Nothing Then
                ' The HasValue test covers an empty key, where the comparison alone would not
                ' count as a difference.
                If ResourceType <> m_ResourceType_ResourceTypeLK.ID OrElse Not ResourceType.HasValue Then
                    ResourceType = m_ResourceType_ResourceTypeLK.ID
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property ResourceType_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Returns Nothing when no resource type lookup resolves.
            Return Me.ResourceType_ResourceTypeLK?.DisplayName
        End Get
    End Property





End Class
