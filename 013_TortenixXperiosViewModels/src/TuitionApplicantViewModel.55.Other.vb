' Lines of another version moved out of TuitionApplicantViewModel.55.vb (out of the build, see the vbproj)
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums

Partial Public Class TuitionApplicantViewModel

    Public Overrides Async Function UpdateCollectionListAsync() As Task(Of ServerReplyContext)

        If HireViewModelCollection IsNot Nothing Then


            ' The hire list is saved first; if it fails, its reply is returned and the base
            ' update does not run.
            Dim src = Await HireViewModelCollection.UpdateListAsync(ObjectStateActionEnum.CanUpdate)


            If Not src.Success Then
                Return src
            End If

        End If

        Return Await MyBase.UpdateCollectionListAsync()
    End Function

    Protected Overrides Async Function SetupLookupModelsAsync() As Task
        ' Create our proxy to the server
        Using Proxy As New SchoolProxy
            Dim lm = Await Proxy.SchoolLookupBySchoolIDAsync(VenueContactID)

            ' Only the first school found is used; on failure or no match the cached school
            ' and its notifications are left unchanged.
            If lm.Success AndAlso lm.ModelList.Count > 0 Then
                m_LKSchoolModel = lm.ModelList(0)

                RaisePropertyChanged("LKSchoolModel")
                RaisePropertyChanged("FundingDsc")
                RaisePropertyChanged("Funding_Visible")
            End If

        End Using
    End Function

End Class
