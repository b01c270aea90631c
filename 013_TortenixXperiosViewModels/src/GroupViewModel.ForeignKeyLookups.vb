' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class GroupViewModel

    Public Property ActivityLevel_ActivityLevelLK As LKActivityLevelViewModel
        Get
            If Not ActivityLevel.HasValue Then Return Nothing
            If ActivityLevelLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ActivityLevel; otherwise the list is searched again.
            If m_ActivityLevel_ActivityLevelLK Is Nothing OrElse m_ActivityLevel_ActivityLevelLK.ID <> ActivityLevel Then
                For Each lookupItem As LKActivityLevelViewModel In ActivityLevelLK
                    If lookupItem.ID = ActivityLevel Then
                        m_ActivityLevel_ActivityLevelLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ActivityLevel_ActivityLevelLK
        End Get
        Set(value As LKActivityLevelViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityLevel as it is.
            m_ActivityLevel_ActivityLevelLK = value
            If m_ActivityLevel_ActivityLevelLK IsNot Nothing AndAlso (ActivityLevel Is Nothing OrElse ActivityLevel <> m_ActivityLevel_ActivityLevelLK.ID) Then
                ActivityLevel = m_ActivityLevel_ActivityLevelLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property ActivityRate_ActivityRateLK As LKActivityRateViewModel
        Get
            If Not ActivityRate.HasValue Then Return Nothing
            If ActivityRateLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ActivityRate; otherwise the list is searched again.
            If m_ActivityRate_ActivityRateLK Is Nothing OrElse m_ActivityRate_ActivityRateLK.ID <> ActivityRate Then
                For Each lookupItem As LKActivityRateViewModel In ActivityRateLK
                    If lookupItem.ID = ActivityRate Then
                        m_ActivityRate_ActivityRateLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ActivityRate_ActivityRateLK
        End Get
        Set(value As LKActivityRateViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityRate as it is.
            m_ActivityRate_ActivityRateLK = value
            If m_ActivityRate_ActivityRateLK IsNot Nothing AndAlso (ActivityRate Is Nothing OrElse ActivityRate <> m_ActivityRate_ActivityRateLK.ID) Then
                ActivityRate = m_ActivityRate_ActivityRateLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property ActivitySection_ActivitySectionLK As LKActivitySectionViewModel
        Get
            If Not ActivitySection.HasValue Then Return Nothing
            If ActivitySectionLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ActivitySection; otherwise the list is searched again.
            If m_ActivitySection_ActivitySectionLK Is Nothing OrElse m_ActivitySection_ActivitySectionLK.ID <> ActivitySection Then
                For Each lookupItem As LKActivitySectionViewModel In ActivitySectionLK
                    If lookupItem.ID = ActivitySection Then
                        m_ActivitySection_ActivitySectionLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ActivitySection_ActivitySectionLK
        End Get
        Set(value As LKActivitySectionViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivitySection as it is.
            m_ActivitySection_ActivitySectionLK = value
            If m_ActivitySection_ActivitySectionLK IsNot Nothing AndAlso (ActivitySection Is Nothing OrElse ActivitySection <> m_ActivitySection_ActivitySectionLK.ID) Then
                ActivitySection = m_ActivitySection_ActivitySectionLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            If Not AdditionalInformationForm.HasValue Then Return Nothing
            If TortenixFormLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals AdditionalInformationForm; otherwise the list is searched again.
            If m_AdditionalInformationForm_TortenixFormLK Is Nothing OrElse m_AdditionalInformationForm_TortenixFormLK.ID <> AdditionalInformationForm Then
                For Each lookupItem As LKTortenixFormViewModel In TortenixFormLK
                    If lookupItem.ID = AdditionalInformationForm Then
                        m_AdditionalInformationForm_TortenixFormLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_AdditionalInformationForm_TortenixFormLK
        End Get
        Set(value As LKTortenixFormViewModel)
            ' Setting Nothing clears the cached entry and leaves AdditionalInformationForm as it is.
            m_AdditionalInformationForm_TortenixFormLK = value
            If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing AndAlso (AdditionalInformationForm Is Nothing OrElse AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID) Then
                AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property CentreID_CentreLK As LKCentreViewModel
        Get
            If CentreLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals CentreID; otherwise the list is searched again.
            If m_CentreID_CentreLK Is Nothing OrElse m_CentreID_CentreLK.ID <> CentreID Then
                For Each lookupItem As LKCentreViewModel In CentreLK
                    If lookupItem.ID = CentreID Then
                        m_CentreID_CentreLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_CentreID_CentreLK
        End Get
        Set(value As LKCentreViewModel)
            ' Setting Nothing clears the cached entry and leaves CentreID as it is.
            m_CentreID_CentreLK = value
            If m_CentreID_CentreLK IsNot Nothing AndAlso CentreID <> m_CentreID_CentreLK.ID Then
                CentreID = m_CentreID_CentreLK.ID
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

    Public Property Genre_GenreLK As LKGenreViewModel
        Get
            If Not Genre.HasValue Then Return Nothing
            If GenreLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Genre; otherwise the list is searched again.
            If m_Genre_GenreLK Is Nothing OrElse m_Genre_GenreLK.ID <> Genre Then
                For Each lookupItem As LKGenreViewModel In GenreLK
                    If lookupItem.ID = Genre Then
                        m_Genre_GenreLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Genre_GenreLK
        End Get
        Set(value As LKGenreViewModel)
            ' Setting Nothing clears the cached entry and leaves Genre as it is.
            m_Genre_GenreLK = value
            If m_Genre_GenreLK IsNot Nothing AndAlso (Genre Is Nothing OrElse Genre <> m_Genre_GenreLK.ID) Then
                Genre = m_Genre_GenreLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
        Get
            If Not LedgerCode.HasValue Then Return Nothing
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
            If m_LedgerCode_LedgerCodeLK IsNot Nothing AndAlso (LedgerCode Is Nothing OrElse LedgerCode <> m_LedgerCode_LedgerCodeLK.ID) Then
                LedgerCode = m_LedgerCode_LedgerCodeLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property ReportDiscipline_ReportDisciplineLK As LKReportDisciplineViewModel
        Get
            If Not ReportDiscipline.HasValue Then Return Nothing
            If ReportDisciplineLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ReportDiscipline; otherwise the list is searched again.
            If m_ReportDiscipline_ReportDisciplineLK Is Nothing OrElse m_ReportDiscipline_ReportDisciplineLK.ID <> ReportDiscipline Then
                For Each lookupItem As LKReportDisciplineViewModel In ReportDisciplineLK
                    If lookupItem.ID = ReportDiscipline Then
                        m_ReportDiscipline_ReportDisciplineLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ReportDiscipline_ReportDisciplineLK
        End Get
        Set(value As LKReportDisciplineViewModel)
            ' Setting Nothing clears the cached entry and leaves ReportDiscipline as it is.
            m_ReportDiscipline_ReportDisciplineLK = value
            If m_ReportDiscipline_ReportDisciplineLK IsNot Nothing AndAlso (ReportDiscipline Is Nothing OrElse ReportDiscipline <> m_ReportDiscipline_ReportDisciplineLK.ID) Then
                ReportDiscipline = m_ReportDiscipline_ReportDisciplineLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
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
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property TeacherID_TeacherLK As LKTeacherViewModel
        Get
            If Not TeacherID.HasValue Then Return Nothing
            If TeacherLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals TeacherID; otherwise the list is searched again.
            If m_TeacherID_TeacherLK Is Nothing OrElse m_TeacherID_TeacherLK.ID <> TeacherID Then
                For Each lookupItem As LKTeacherViewModel In TeacherLK
                    If lookupItem.ID = TeacherID Then
                        m_TeacherID_TeacherLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_TeacherID_TeacherLK
        End Get
        Set(value As LKTeacherViewModel)
            ' Setting Nothing clears the cached entry and leaves TeacherID as it is.
            m_TeacherID_TeacherLK = value
            If m_TeacherID_TeacherLK IsNot Nothing AndAlso (TeacherID Is Nothing OrElse TeacherID <> m_TeacherID_TeacherLK.ID) Then
                TeacherID = m_TeacherID_TeacherLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            If Not VATCode.HasValue Then Return Nothing
            If VATCodeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals VATCode; otherwise the list is searched again.
            If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                For Each lookupItem As LKVATCodeViewModel In VATCodeLK
                    If lookupItem.ID = VATCode Then
                        m_VATCode_VATCodeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_VATCode_VATCodeLK
        End Get
        Set(value As LKVATCodeViewModel)
            ' Setting Nothing clears the cached entry and leaves VATCode as it is.
            m_VATCode_VATCodeLK = value
            If m_VATCode_VATCodeLK IsNot Nothing AndAlso (VATCode Is Nothing OrElse VATCode <> m_VATCode_VATCodeLK.ID) Then
                VATCode = m_VATCode_VATCodeLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
