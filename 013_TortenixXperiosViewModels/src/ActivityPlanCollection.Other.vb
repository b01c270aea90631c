Imports MetroBS.ExtensionMethods
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports DevExpress.Mvvm
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Utilities

Partial Public Class ActivityPlanViewModelCollection
                               Where f.Academic_Year_No = AcademicYearNo
               Where Not (f.ActivityPlanType_NonTuitionActivity.GetValueOrDefault(False) AndAlso (My.Application.CurrentConfiguration IsNot Nothing AndAlso My.Application.CurrentConfiguration.SplitTuitionAndActivityPlans))
                    Return LKList.Where(Function(a As ILKServiceTypeViewModel) a.IsSelectableServiceType).ToList
                    Return LKList.Where(Function(a As ILKServiceTypeViewModel) a.IsTeacherServiceType).ToList
                    Return LKList.Where(Function(a As ILKServiceTypeViewModel) a.IsCalendarServiceType).ToList

        ' Non-tuition plans are hidden only when a configuration exists and
        ' SplitTuitionAndActivityPlans is set. A missing NonTuitionActivity value counts as False.
End Class
