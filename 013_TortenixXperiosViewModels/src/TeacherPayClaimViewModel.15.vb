' Refills the form adapter's activity plan year and diary lookup lists from their adapters'
' asynchronous loads, and the private Reload methods just await the matching Ensure method. Each
' load's warnings always go to the application model before its error flag is checked.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TeacherPayClaimViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Function : EnsureActivityPlanYear_ActivityPlanYearLKLoadedAsync"
    Public Async Function EnsureActivityPlanYear_ActivityPlanYearLKLoadedAsync() As Task
        'Ensure Adapter Type LK
        m_FormAdapter.ActivityPlanYear_Adapter.GetLK().Clear()

        With Await m_FormAdapter.ActivityPlanYear_Adapter.LoadLKAsync()
            Call ApplicationModel.Warning.AppendReply(.Warning)

            ' Exiting here skips AddRange, so after a failed load the list cleared above stays
            ' empty rather than keeping the previous entries.
            If .HasError = True Then
                Call ApplicationModel.Error.AppendReply(.Error)
                Exit Function
            End If

            'Set LK
            m_FormAdapter.ActivityPlanYear_Adapter.GetLK().AddRange(.LK)
        End With


    End Function
#End Region
#Region "Function : EnsureDiaryID_DiaryLKLoadedAsync"
    Public Async Function EnsureDiaryID_DiaryLKLoadedAsync() As Task
        'Ensure Adapter Type LK
        m_FormAdapter.Diary_Adapter.GetLK().Clear()

        With Await m_FormAdapter.Diary_Adapter.LoadLKAsync()
            Call ApplicationModel.Warning.AppendReply(.Warning)

            ' Same rule as the year list: an error leaves the diary list empty and is recorded in
            ' the application's error reply.
            If .HasError = True Then
                Call ApplicationModel.Error.AppendReply(.Error)
                Exit Function
            End If

            'Set LK
            m_FormAdapter.Diary_Adapter.GetLK().AddRange(.LK)
        End With


    End Function
#End Region



    Private Async Function ReloadActivityPlanYearLKAsync() As Task
        Await EnsureActivityPlanYear_ActivityPlanYearLKLoadedAsync()

    End Function
    Private Async Function ReloadDiaryLKAsync() As Task
        Await EnsureDiaryID_DiaryLKLoadedAsync()

    End Function

End Class
