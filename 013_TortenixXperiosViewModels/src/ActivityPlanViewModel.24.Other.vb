Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore

Partial Public Class ActivityPlanViewModel
            ' Only Curriculum and SchoolClub plans have their SLA updated for the deleted year.
            If Me.ActivityPlanYearViewModelCollection.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Curriculum _
                 OrElse Me.ActivityPlanYearViewModelCollection.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.SchoolClub Then
                Await ActivityPlanYearViewModel.ManageSLAChangeAsync(True)
            End If
        Dim reply = Await Me.ParentCollection.CoreWarehouse_LKModelListAsync(LKAcademicYearViewModel, LKModelListEnum.ActivityPlanYear, ApplicationPkg.UserSchoolID, 0, Nothing)
        If reply.Success Then

            Dim ActivityPlanYearProxy As New ActivityPlanYearProxy


            ' Both loads run at the same time. Neither waits for the other to finish.
            Dim replytm = Await Task.WhenAll(
                ActivityPlanYearProxy.LoadDiaryRelationalDetailsWithViewModelAsync(Me),
                Me.ManageLKModelsChangesAsync(DirectCast(reply, ServerLKModelListReplyContext(Of LKActivityPlanYearModel)).ReplyList)
                )

            ' Only the first failed reply from the two tasks is merged into the lookup reply.
            reply.MergeFromFirstFailedReply(replytm)


        End If

End Class
