
Partial Public Class BusManSLAListViewModel
    Public Async Function LoadSLAListAsync() As Task(Of ServerReplyContext) 'Used in SwitchSubject from the Home Menu

        Dim sp As New DataProxy.SLAProxy With {
            .AcademicYearGuid = XperiosViewModel.CurrentAcademicYearGuid
        }
        ' An admin-selected site takes precedence over the site of the current affiliation.
        If XperiosAppAdminViewModel.SiteID Is Nothing Then
            sp.SiteID = XperiosViewModel.CurrentAffiliationSiteID
        Else
            sp.SiteID = XperiosAppAdminViewModel.SiteID
        End If

    End Function

End Class
