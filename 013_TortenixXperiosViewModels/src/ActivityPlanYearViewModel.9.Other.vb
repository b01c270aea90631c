
Partial Public Class ActivityPlanYearViewModel
            Case "ActivityRate"
                If Me.ActivityPlanViewModel IsNot Nothing AndAlso (Me.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = Models.XperiosEnums.ServiceTypeCategoryEnum.StandardRate OrElse Me.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = Models.XperiosEnums.ServiceTypeCategoryEnum.Residential) Then
                    Return LKList.Where(Function(itm) (DirectCast(itm, LK.ILKActivityRateViewModel)).ActivityRate IsNot Nothing AndAlso (DirectCast(itm, LK.ILKActivityRateViewModel)).ActivityRate.ServiceType IsNot Nothing AndAlso (DirectCast(itm, LK.ILKActivityRateViewModel)).ActivityRate.ServiceType.ServiceTypeCategory = Models.XperiosEnums.ServiceTypeCategoryEnum.StandardRate).ToList
                Else
                    Return Nothing
                End If

End Class
