' Sends an exam session record's add, edit or delete to a sync store through the proxy and, in one
' overload, keeps an in-memory lookup list in step with it. Both overloads branch on the record's
' change flags: an added or modified record is copied field by field into a flat sync model and
' sent whole, while a deleted record sends only its key. When a lookup collection is given, the
' add or edit is written first and the lookup item is then re-read from the proxy by key, so the
' list holds what the proxy returns rather than a locally built copy. For a delete, the matching
' list entry is removed before the delete is sent.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Threading.Tasks

Partial Public Class ExamSessionViewModel
    Inherits RecordCardBaseViewModel(Of ExamSessionModel)

#Region "Lookup Data"

#Region "Asynchronous"

    ''' <summary>
    ''' The collection may be Nothing, and then only the sync call is made. If the record is neither
    ''' added, modified nor deleted, the method does nothing.
    ''' </summary>
    Public Async Function UpdateLKData(ExamSessionProxy As ExamSessionProxy, ByVal LKExamSessionViewModelCollection As LKExamSessionViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then

            ' Copies the view model's current properties into the sync model. Any new field on the
            ' record must be added here and in the other overload, or it will not be sent.
            Dim syncExamSessionModel = New syncExamSessionModel With {
                                       .ExamSession = ExamSession,
                                       .ExamSessionDsc = ExamSessionDsc,
                                       .ExamSessionCode = ExamSessionCode,
                                       .ServiceType = ServiceType,
                                       .StartDate = StartDate,
                                       .EndDate = EndDate,
                                       .FullDsc = FullDsc,
                                       .Audience = Audience,
                                       .ActivitySection = ActivitySection,
                                       .ActivityLevel = ActivityLevel,
                                       .MinimumRequirements = MinimumRequirements,
                                       .Instructions = Instructions,
                                       .Cost = Cost,
                                       .LedgerCode = LedgerCode,
                                       .ExamSessionStatus = ExamSessionStatus,
                                       .ExamBoard = ExamBoard,
                                       .VATCode = VATCode,
                                       .AdditionalInformationForm = AdditionalInformationForm,
                                        .OpenDate = OpenDate,
                                        .CloseDate = CloseDate,
                                        .RequestSubject = RequestSubject,
                                        .RequestGrade = RequestGrade,
                                        .RequestTimeSlot = RequestTimeSlot,
                                        .RequestUnavailableDates = RequestUnavailableDates,
                                        .RequestTeacherPermission = RequestTeacherPermission,
                                        .RequestPrerequisite = RequestPrerequisite,
                                        .PrerequisiteQuestion = PrerequisiteQuestion,
                                        .RequestPrerequisiteDate = RequestPrerequisiteDate,
                                        .ImageExists = ImageExists,
                                       .Archive = Archive}


            ' This is awaited before the lookup read below, so the item is fetched only after the
            ' update call has finished.
            Await ExamSessionProxy.UpdateExamSessionToSyncAsync(True, syncExamSessionModel, False)

            If LKExamSessionViewModelCollection IsNot Nothing Then
                ' The lookup item is fetched by key. If the call is unsuccessful or returns no
                ' model, the list is left as it was and no error is raised.
                Dim sm = Await ExamSessionProxy.ExamSessionLookupItemAsync(ExamSession, False)
                If sm.Success AndAlso Not sm.Model Is Nothing Then

                    Dim model = sm.Model
                    ' An added record gets a new list entry, while a modified one only refreshes
                    ' an entry already in the list. A modified record whose key is not in the list
                    ' is therefore not added to it.
                    If ItemModel.WasAdded Then
                        If LKExamSessionViewModelCollection.vmLK IsNot Nothing Then
                            ' This is skipped when the inner list is Nothing.
                            LKExamSessionViewModelCollection.vmLK.Add(New LKExamSessionViewModel With {.LKExamSessionModel = model})
                        End If
                    Else
                        ' Entries are matched on their ExamSession key. If there are
                        ' duplicates, only the first match is refreshed.
                        Dim lkm = LKExamSessionViewModelCollection.vmLK.Where(Function(x) x.ID = ItemModel.ExamSession).FirstOrDefault
                        If lkm IsNot Nothing Then
                            ' The model is swapped on the existing entry rather than replacing the
                            ' entry, so anything holding that entry sees the new data.
                            lkm.LKExamSessionModel = model
                        End If
                    End If
                End If
            End If

        ElseIf ItemModel.WasDeleted Then
            ' A deleted record is not re-read, because only its key is still needed.
            Dim lkm As LKExamSessionViewModel = Nothing
            If LKExamSessionViewModelCollection IsNot Nothing Then
                ' The list entry's ID is compared with the record's ExamSession key, as in the
                ' modify branch.
                lkm = LKExamSessionViewModelCollection.vmLK.Where(Function(x) x.ID = ItemModel.ExamSession).FirstOrDefault
                If lkm IsNot Nothing Then
                    Dim model = lkm.LKExamSessionModel
                    ' The entry leaves the list before the delete is sent, so it is already gone
                    ' from the list even if the awaited delete call throws.
                    LKExamSessionViewModelCollection.vmLK.Remove(lkm)
                End If
            End If
            ' Only the key is sent for a delete, not the record's fields.
            Await ExamSessionProxy.DeleteExamSessionToSyncAsync(True, ExamSession, False)
        End If
    End Function

    ''' <summary>
    ''' This overload is for callers that hold no lookup list. It makes the same sync calls with the
    ''' same arguments but reads nothing back.
    ''' </summary>
    Public Async Function UpdateLKData(ExamSessionProxy As ExamSessionProxy) As Task

        If ItemModel.WasAddedOrModified Then

            ' This must list the same fields as the other overload so both paths send identical
            ' data.
            Dim syncExamSessionModel = New syncExamSessionModel With {
                                        .ExamSession = ExamSession,
                                        .ExamSessionDsc = ExamSessionDsc,
                                        .ExamSessionCode = ExamSessionCode,
                                        .ServiceType = ServiceType,
                                        .StartDate = StartDate,
                                        .EndDate = EndDate,
                                        .FullDsc = FullDsc,
                                        .Audience = Audience,
                                        .ActivitySection = ActivitySection,
                                        .ActivityLevel = ActivityLevel,
                                        .MinimumRequirements = MinimumRequirements,
                                        .Instructions = Instructions,
                                        .Cost = Cost,
                                        .LedgerCode = LedgerCode,
                                        .ExamSessionStatus = ExamSessionStatus,
                                        .ExamBoard = ExamBoard,
                                        .VATCode = VATCode,
                                        .AdditionalInformationForm = AdditionalInformationForm,
                                         .OpenDate = OpenDate,
                                         .CloseDate = CloseDate,
                                         .RequestSubject = RequestSubject,
                                         .RequestGrade = RequestGrade,
                                         .RequestTimeSlot = RequestTimeSlot,
                                         .RequestUnavailableDates = RequestUnavailableDates,
                                         .RequestTeacherPermission = RequestTeacherPermission,
                                         .RequestPrerequisite = RequestPrerequisite,
                                         .PrerequisiteQuestion = PrerequisiteQuestion,
                                         .RequestPrerequisiteDate = RequestPrerequisiteDate,
                                        .ImageExists = ImageExists,
                                        .Archive = Archive}


            Await ExamSessionProxy.UpdateExamSessionToSyncAsync(True, syncExamSessionModel, False)

        ElseIf ItemModel.WasDeleted Then
            ' The delete again sends only the record's key.
            Await ExamSessionProxy.DeleteExamSessionToSyncAsync(True, ExamSession, False)
        End If

    End Function

#End Region

#End Region

End Class
