' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class NonWorkingTimeViewModel

    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            If AcademicYearLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals AcademicYear; otherwise the list is searched again.
            If m_AcademicYear_AcademicYearLK Is Nothing OrElse m_AcademicYear_AcademicYearLK.ID <> AcademicYear Then
                For Each lookupItem As LKAcademicYearViewModel In AcademicYearLK
                    If lookupItem.ID = AcademicYear Then
                        m_AcademicYear_AcademicYearLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_AcademicYear_AcademicYearLK
        End Get
        Set(value As LKAcademicYearViewModel)
            ' Setting Nothing clears the cached entry and leaves AcademicYear as it is.
            m_AcademicYear_AcademicYearLK = value
            If m_AcademicYear_AcademicYearLK IsNot Nothing AndAlso AcademicYear <> m_AcademicYear_AcademicYearLK.ID Then
                AcademicYear = m_AcademicYear_AcademicYearLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ContactID_ContactLK As LKContactViewModel
        Get
            Return m_ContactID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves ContactID as it is.
            m_ContactID_ContactLK = value
            If m_ContactID_ContactLK IsNot Nothing AndAlso (ContactID Is Nothing OrElse ContactID <> m_ContactID_ContactLK.ID) Then
                ContactID = m_ContactID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property LeaveType_LeaveTypeLK As LKLeaveTypeViewModel
        Get
            If Not LeaveType.HasValue Then Return Nothing
            If LeaveTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals LeaveType; otherwise the list is searched again.
            If m_LeaveType_LeaveTypeLK Is Nothing OrElse m_LeaveType_LeaveTypeLK.ID <> LeaveType Then
                For Each lookupItem As LKLeaveTypeViewModel In LeaveTypeLK
                    If lookupItem.ID = LeaveType Then
                        m_LeaveType_LeaveTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_LeaveType_LeaveTypeLK
        End Get
        Set(value As LKLeaveTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves LeaveType as it is.
            m_LeaveType_LeaveTypeLK = value
            If m_LeaveType_LeaveTypeLK IsNot Nothing AndAlso (LeaveType Is Nothing OrElse LeaveType <> m_LeaveType_LeaveTypeLK.ID) Then
                LeaveType = m_LeaveType_LeaveTypeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            If Not ServiceType.HasValue Then Return Nothing
            If ServiceTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ServiceType; otherwise the list is searched again.
            If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
                For Each lookupItem As LKServiceTypeViewModel In ServiceTypeLK
                    If lookupItem.ID = ServiceType Then
                        m_ServiceType_ServiceTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves ServiceType as it is.
            m_ServiceType_ServiceTypeLK = value
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso (ServiceType Is Nothing OrElse ServiceType <> m_ServiceType_ServiceTypeLK.ID) Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYear_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Nothing when no lookup entry is linked or loaded.
                Return AcademicYear_AcademicYearLK?.DisplayName
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveType_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Nothing when no lookup entry is linked or loaded.
                Return LeaveType_LeaveTypeLK?.DisplayName
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Nothing when no lookup entry is linked or loaded.
                Return ServiceType_ServiceTypeLK?.DisplayName
            End If
        End Get
    End Property

    Public Async Function EnsureContactID_ContactLKLoadedAsync() As Task
        ' With no contact nothing is read; on an unsuccessful reply the previous lookup is kept.
        If ContactID Is Nothing Then Exit Function
        Dim Response = Await (New ContactProxy).ContactLookupItemAsync(ContactID.Value)
        If Response.Success = True Then ContactID_ContactLK = New LKContactViewModel With {.LKContactModel = Response.Model}
    End Function

End Class
