' Runs server-side batch jobs on request and reports each outcome to the user in a dialog. Each
' method opens a proxy in a Using block, awaits one call and checks the reply's Success flag. On
' success it shows a "Process Complete" message; on failure it shows the reply's ErrorContext.
' Every method except rediarising passes Bootstrapper.InTestMode through to the job. The methods
' share no state.
Imports System.IO.Compression
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Client.APIClient
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Services
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports VelneNor.SDK
Imports VelneNor.SDK.Domain
Imports VelneNor.SDKCore.Builder
Imports VelneNor.SDKCore.Builder.Styles
Imports VelneNor.SDKCore.Workbook

Partial Public Class SystemManagerViewModel
    Inherits DialogViewModel

#Region "Methods"


    ''' <summary>
    ''' Two calls in a fixed order: the first finds an academic year's Guid, and the second passes
    ''' that Guid to the diary call, so the second cannot run until the first succeeds.
    ''' </summary>
    Private Async Function ProcessRediariseAsync() As Task
        Dim iCurrentAcademicYear As Guid

        Using oProxy As New AcademicYearProxy
            ' The year number is fixed at 2025. Only the first model in the returned list is read,
            ' so if the query matched several, the rest are ignored.
            Dim oReply = Await oProxy.GetAcademicYearModelListByAcademicYearNoAsync(2025, 0)
            If oReply.Success Then
                iCurrentAcademicYear = oReply.ModelList.Item(0).AcademicYear
            Else
                ' A failed lookup shows its error and ends the job, so the diary rebuild never
                ' runs with an empty Guid.
                DisplayErrorMessage("Diarise", oReply.ErrorContext, True, Nothing)
                Return
            End If
        End Using

        ' A new proxy is opened only after the academic year proxy has been disposed, so the two
        ' connections never overlap.
        Using oProxy As New DiaryProxy
            Dim oReply = Await oProxy.ProcessAcademicYearDetailsChangedAsync(iCurrentAcademicYear)
            If Not oReply.Success Then
                DisplayErrorMessage("Diarise", oReply.ErrorContext, True, Nothing)
                ' The error branch returns before the success message, so "Process Complete"
                ' appears only when the diary call reports success.
                Return
            Else
                DisplayMessage("Diarise", "Process Complete")
            End If
        End Using
    End Function

    ''' <summary>
    ''' The result message's title matches the error title, so the user can tell which job the
    ''' dialog refers to.
    ''' </summary>
    Private Async Function ProcessAutoCreditsAsync() As Task
        Using oProxy As New DebtorProxy
            Dim oReply = Await oProxy.CreateCreditsForUnfulfilledDiaryAsync(Bootstrapper.InTestMode)
            If oReply.Success Then
                DisplayMessage("Create Credits For Unfulfilled Diary", "Process Complete")
            Else
                DisplayErrorMessage("Create Credits For Unfulfilled Diary", oReply.ErrorContext, True, Nothing)
            End If
        End Using
    End Function

    ''' <summary>
    ''' Tuition progression follows the same single-call pattern, passing the current test-mode
    ''' flag.
    ''' </summary>
    Private Async Function ProcessTuitionProgressionAsync() As Task
        Using oProxy As New ActivityPlanProxy
            Dim oReply = Await oProxy.ProcessPupilProgressionAsync(Bootstrapper.InTestMode)
            If oReply.Success Then
                DisplayMessage("Run Tuition Progression", "Process Complete")
            Else
                DisplayErrorMessage("Run Tuition Progression", oReply.ErrorContext, True, Nothing)
            End If
        End Using
    End Function

    Private Async Function ProcessGroupMemberProgressionAsync() As Task
        Using oProxy As New GroupMemberProxy
            Dim oReply = Await oProxy.ProcessGroupMemberProgressionAsync(Bootstrapper.InTestMode)
            If oReply.Success Then
                DisplayMessage("Run Group Member Progression", "Process Complete")
            Else
                DisplayErrorMessage("Run Group Member Progression", oReply.ErrorContext, True, Nothing)
            End If
        End Using
    End Function

    ''' <summary>
    ''' Pupil and school hire progression each create their own HireProxy instance rather than
    ''' sharing one.
    ''' </summary>
    Private Async Function ProcessPupilHireProgressionAsync() As Task
        Using oProxy As New HireProxy
            Dim oReply = Await oProxy.ProcessPupilHireProgressionAsync(Bootstrapper.InTestMode)
            If oReply.Success Then
                DisplayMessage("Run Pupil Hire Progression", "Process Complete")
            Else
                DisplayErrorMessage("Run Pupil Hire Progression", oReply.ErrorContext, True, Nothing)
            End If
        End Using
    End Function

    ''' <summary>
    ''' This differs from the pupil hire method only in the proxy call and the dialog titles.
    ''' </summary>
    Private Async Function ProcessSchoolHireProgressionAsync() As Task
        Using oProxy As New HireProxy
            Dim oReply = Await oProxy.ProcessSchoolHireProgressionAsync(Bootstrapper.InTestMode)
            If oReply.Success Then
                DisplayMessage("Run School Hire Progression", "Process Complete")
            Else
                DisplayErrorMessage("Run School Hire Progression", oReply.ErrorContext, True, Nothing)
            End If
        End Using
    End Function

    ''' <summary>
    ''' The blank line inside the Using block has no effect. Success and failure are reported the
    ''' same way as in the other jobs.
    ''' </summary>
    Private Async Function ProcessConsultationEventSessionNotificationsAsync() As Task
        Using oProxy As New ConsultationEventSessionProxy
            Dim oReply = Await oProxy.ProcessEventSessionNotificationsAsync(Bootstrapper.InTestMode)
            If oReply.Success Then
                DisplayMessage("Run Consultation Notifications", "Process Complete")
            Else
                DisplayErrorMessage("Run Consultation Notifications", oReply.ErrorContext, True, Nothing)
            End If

        End Using
    End Function

#End Region

End Class
