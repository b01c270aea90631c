Imports System.ComponentModel
Imports System.Linq.Expressions
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports VelneNor.Sdk.Files

Partial Public Class ContactViewModel
                ' Only the first parent view that is on its schedule view defines the schedule
                ' email, checked in the order centre, school, teacher.
                If CentreViewModel IsNot Nothing AndAlso CentreViewModel.IsParentOnScheduleView Then
                    CentreViewModel.ActivityPlanViewModelCollection.DefineScheduleEmail(CommunicationsViewModel)
                ElseIf SchoolViewModel IsNot Nothing AndAlso SchoolViewModel.IsParentOnScheduleView Then
                    SchoolViewModel.ActivityPlanViewModelCollection.DefineScheduleEmail(CommunicationsViewModel)
                ElseIf TeacherViewModel IsNot Nothing AndAlso TeacherViewModel.IsParentOnScheduleView Then
                    TeacherViewModel.ActivityPlanViewModelCollection.DefineScheduleEmail(CommunicationsViewModel)
                End If
                ' The selection handler is attached only after the lookups finish loading.
                ContactAssociationViewModelCollection.SelectedAction = AddressOf ResolveAssociatedContactAction
                If ContactDisplayMode = ContactDisplayModeEnum.EditMode AndAlso ContactAssociationViewModelCollection IsNot Nothing Then
                    ' This task is not awaited, so profile images can still be loading after
                    ' this method returns. It is only started in edit mode.
                    Task.Run(AddressOf ResolveAssociatedProfileImageAsync)
                End If

End Class
