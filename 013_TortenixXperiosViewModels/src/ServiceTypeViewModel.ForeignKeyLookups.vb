' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ServiceTypeViewModel

    Public Property Area_AreaLK As LKAreaViewModel
        Get
            If Not Area.HasValue Then Return Nothing
            If AreaLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Area; otherwise the list is searched again.
            If m_Area_AreaLK Is Nothing OrElse m_Area_AreaLK.ID <> Area Then
                For Each lookupItem As LKAreaViewModel In AreaLK
                    If lookupItem.ID = Area Then
                        m_Area_AreaLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Area_AreaLK
        End Get
        Set(value As LKAreaViewModel)
            ' Setting Nothing clears the cached entry and leaves Area as it is.
            m_Area_AreaLK = value
            If m_Area_AreaLK IsNot Nothing AndAlso (Area Is Nothing OrElse Area <> m_Area_AreaLK.ID) Then
                Area = m_Area_AreaLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property AssistantManager_UserLK As LKUserViewModel
        Get
            If Not AssistantManager.HasValue Then Return Nothing
            If UserLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals AssistantManager; otherwise the list is searched again.
            If m_AssistantManager_UserLK Is Nothing OrElse m_AssistantManager_UserLK.ID <> AssistantManager Then
                For Each lookupItem As LKUserViewModel In UserLK
                    If lookupItem.ID = AssistantManager Then
                        m_AssistantManager_UserLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_AssistantManager_UserLK
        End Get
        Set(value As LKUserViewModel)
            ' Setting Nothing clears the cached entry and leaves AssistantManager as it is.
            m_AssistantManager_UserLK = value
            If m_AssistantManager_UserLK IsNot Nothing AndAlso (AssistantManager Is Nothing OrElse AssistantManager <> m_AssistantManager_UserLK.ID) Then
                AssistantManager = m_AssistantManager_UserLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Department_DepartmentLK As LKDepartmentViewModel
        Get
            If Not Department.HasValue Then Return Nothing
            If DepartmentLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Department; otherwise the list is searched again.
            If m_Department_DepartmentLK Is Nothing OrElse m_Department_DepartmentLK.ID <> Department Then
                For Each lookupItem As LKDepartmentViewModel In DepartmentLK
                    If lookupItem.ID = Department Then
                        m_Department_DepartmentLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Department_DepartmentLK
        End Get
        Set(value As LKDepartmentViewModel)
            ' Setting Nothing clears the cached entry and leaves Department as it is.
            m_Department_DepartmentLK = value
            If m_Department_DepartmentLK IsNot Nothing AndAlso (Department Is Nothing OrElse Department <> m_Department_DepartmentLK.ID) Then
                Department = m_Department_DepartmentLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
        Get
            If LedgerCodeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals LedgerCode; otherwise the list is searched again.
            If m_LedgerCode_LedgerCodeLK Is Nothing OrElse m_LedgerCode_LedgerCodeLK.ID <> LedgerCode Then
                For Each lookupItem As LKLedgerCodeViewModel In LedgerCodeLK
                    If lookupItem.ID = LedgerCode Then
                        m_LedgerCode_LedgerCodeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_LedgerCode_LedgerCodeLK
        End Get
        Set(value As LKLedgerCodeViewModel)
            ' Setting Nothing clears the cached entry and leaves LedgerCode as it is.
            m_LedgerCode_LedgerCodeLK = value
            If m_LedgerCode_LedgerCodeLK IsNot Nothing AndAlso LedgerCode <> m_LedgerCode_LedgerCodeLK.ID Then
                LedgerCode = m_LedgerCode_LedgerCodeLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Manager_UserLK As LKUserViewModel
        Get
            If Not Manager.HasValue Then Return Nothing
            If UserLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Manager; otherwise the list is searched again.
            If m_Manager_UserLK Is Nothing OrElse m_Manager_UserLK.ID <> Manager Then
                For Each lookupItem As LKUserViewModel In UserLK
                    If lookupItem.ID = Manager Then
                        m_Manager_UserLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Manager_UserLK
        End Get
        Set(value As LKUserViewModel)
            ' Setting Nothing clears the cached entry and leaves Manager as it is.
            m_Manager_UserLK = value
            If m_Manager_UserLK IsNot Nothing AndAlso (Manager Is Nothing OrElse Manager <> m_Manager_UserLK.ID) Then
                Manager = m_Manager_UserLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property NoteOfInterestArea_NoteOfInterestAreaLK As LKNoteOfInterestAreaViewModel
        Get
            If Not NoteOfInterestArea.HasValue Then Return Nothing
            If NoteOfInterestAreaLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals NoteOfInterestArea; otherwise the list is searched again.
            If m_NoteOfInterestArea_NoteOfInterestAreaLK Is Nothing OrElse m_NoteOfInterestArea_NoteOfInterestAreaLK.ID <> NoteOfInterestArea Then
                For Each lookupItem As LKNoteOfInterestAreaViewModel In NoteOfInterestAreaLK
                    If lookupItem.ID = NoteOfInterestArea Then
                        m_NoteOfInterestArea_NoteOfInterestAreaLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_NoteOfInterestArea_NoteOfInterestAreaLK
        End Get
        Set(value As LKNoteOfInterestAreaViewModel)
            ' Setting Nothing clears the cached entry and leaves NoteOfInterestArea as it is.
            m_NoteOfInterestArea_NoteOfInterestAreaLK = value
            If m_NoteOfInterestArea_NoteOfInterestAreaLK IsNot Nothing AndAlso (NoteOfInterestArea Is Nothing OrElse NoteOfInterestArea <> m_NoteOfInterestArea_NoteOfInterestAreaLK.ID) Then
                NoteOfInterestArea = m_NoteOfInterestArea_NoteOfInterestAreaLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property ResourceServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            If Not ResourceServiceType.HasValue Then Return Nothing
            If ServiceTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ResourceServiceType; otherwise the list is searched again.
            If m_ResourceServiceType_ServiceTypeLK Is Nothing OrElse m_ResourceServiceType_ServiceTypeLK.ID <> ResourceServiceType Then
                For Each lookupItem As LKServiceTypeViewModel In ServiceTypeLK
                    If lookupItem.ID = ResourceServiceType Then
                        m_ResourceServiceType_ServiceTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ResourceServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves ResourceServiceType as it is.
            m_ResourceServiceType_ServiceTypeLK = value
            If m_ResourceServiceType_ServiceTypeLK IsNot Nothing AndAlso (ResourceServiceType Is Nothing OrElse ResourceServiceType <> m_ResourceServiceType_ServiceTypeLK.ID) Then
                ResourceServiceType = m_ResourceServiceType_ServiceTypeLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property TeacherActivityType_TeacherActivityTypeLK As LKTeacherActivityTypeViewModel
        Get
            If TeacherActivityTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals TeacherActivityType; otherwise the list is searched again.
            If m_TeacherActivityType_TeacherActivityTypeLK Is Nothing OrElse m_TeacherActivityType_TeacherActivityTypeLK.ID <> TeacherActivityType Then
                For Each lookupItem As LKTeacherActivityTypeViewModel In TeacherActivityTypeLK
                    If lookupItem.ID = TeacherActivityType Then
                        m_TeacherActivityType_TeacherActivityTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_TeacherActivityType_TeacherActivityTypeLK
        End Get
        Set(value As LKTeacherActivityTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves TeacherActivityType as it is.
            m_TeacherActivityType_TeacherActivityTypeLK = value
            If m_TeacherActivityType_TeacherActivityTypeLK IsNot Nothing AndAlso TeacherActivityType <> m_TeacherActivityType_TeacherActivityTypeLK.ID Then
                TeacherActivityType = m_TeacherActivityType_TeacherActivityTypeLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
