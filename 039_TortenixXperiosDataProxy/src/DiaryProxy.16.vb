' Adds diary lookups, each of which matches one GUID column of a diary record. Every method picks
' the table prefix from UseMasterDatabase and builds a filter string of the form "table.Column =
' 'guid'". It then hands that filter to DiaryLookupAsync. The list lookups return
' DiaryLookupAsync's reply unchanged, while DiaryLookupItemAsync reduces it to a single model.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns one diary by its ID, built on the same list lookup used by the other methods.
    ''' </summary>
    Public Async Function DiaryLookupItemAsync(ByVal DiaryID As Guid) As Task(Of ServerLKModelReplyContext(Of LKDiaryModel))
        Dim rval As New ServerLKModelReplyContext(Of LKDiaryModel)
        Dim DiaryTable As String
        Dim reply As ServerLKModelListReplyContext(Of LKDiaryModel)

        ' The filter qualifies the column with the table name, so the prefix has to follow the
        ' master or non-master mode.
        If Me.UseMasterDatabase = True Then
            DiaryTable = "tblDiaryMaster"
        Else
            DiaryTable = "tblDiary"
        End If

        ' A Guid formats with hyphens and no braces by default, so the filter reads like
        ' tblDiary.DiaryID = 'xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx'.
        reply = Await DiaryLookupAsync(String.Format(DiaryTable & ".DiaryID = '{0}'", DiaryID))
        If reply.Success Then
            ' When there are no matches, Model is left as the default value rather than producing
            ' an error, and Success stays set; if several rows match, only the first is kept.
            rval.Model = reply.ModelList.FirstOrDefault
        Else
            ' The error context is copied with an empty message, so callers see the failure
            ' details from the list lookup.
            rval.SetError(reply.ErrorContext, "")
        End If
        Return rval
    End Function

    Public Async Function DiaryLookupByAcademicYearAsync(ByVal AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))
        Dim DiaryTable As String

        If Me.UseMasterDatabase = True Then
            DiaryTable = "tblDiaryMaster"
        Else
            DiaryTable = "tblDiary"
        End If

        ' Zero, one or many diaries may match, and all of them come back in ModelList.
        Return Await DiaryLookupAsync(String.Format("{0}.AcademicYear = '{1}'", DiaryTable, AcademicYear))
    End Function

    Public Async Function DiaryLookupByAcademicYearTermAsync(ByVal AcademicYearTerm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))
        Dim DiaryTable As String

        If Me.UseMasterDatabase = True Then
            DiaryTable = "tblDiaryMaster"
        Else
            DiaryTable = "tblDiary"
        End If

        ' Same pattern, filtering on the term GUID.
        Return Await DiaryLookupAsync(String.Format("{0}.AcademicYearTerm = '{1}'", DiaryTable, AcademicYearTerm))
    End Function

    Public Async Function DiaryLookupByActivityPlanYearAsync(ByVal ActivityPlanYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))
        Dim DiaryTable As String

        If Me.UseMasterDatabase = True Then
            DiaryTable = "tblDiaryMaster"
        Else
            DiaryTable = "tblDiary"
        End If

        ' Same pattern, filtering on the activity plan year GUID.
        Return Await DiaryLookupAsync(String.Format("{0}.ActivityPlanYear = '{1}'", DiaryTable, ActivityPlanYear))
    End Function

    Public Async Function DiaryLookupByAssessmentAsync(ByVal Assessment As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))
        Dim DiaryTable As String

        If Me.UseMasterDatabase = True Then
            DiaryTable = "tblDiaryMaster"
        Else
            DiaryTable = "tblDiary"
        End If

        ' Same pattern, filtering on the assessment GUID.
        Return Await DiaryLookupAsync(String.Format("{0}.Assessment = '{1}'", DiaryTable, Assessment))
    End Function

    Public Async Function DiaryLookupByCentreIDAsync(ByVal CentreID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))
        Dim DiaryTable As String

        If Me.UseMasterDatabase = True Then
            DiaryTable = "tblDiaryMaster"
        Else
            DiaryTable = "tblDiary"
        End If

        ' Same pattern, filtering on the centre GUID.
        Return Await DiaryLookupAsync(String.Format("{0}.CentreID = '{1}'", DiaryTable, CentreID))
    End Function

    Public Async Function DiaryLookupByConsultationEventBookingAsync(ByVal ConsultationEventBooking As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))
        Dim DiaryTable As String

        If Me.UseMasterDatabase = True Then
            DiaryTable = "tblDiaryMaster"
        Else
            DiaryTable = "tblDiary"
        End If

        ' Same pattern, filtering on the booking GUID.
        Return Await DiaryLookupAsync(String.Format("{0}.ConsultationEventBooking = '{1}'", DiaryTable, ConsultationEventBooking))
    End Function

End Class
