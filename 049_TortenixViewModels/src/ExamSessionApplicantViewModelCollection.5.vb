' Sends exam session applicant records between this view-model list and the
' ExamSessionApplicantProxy web service. GetItemsByDebtor fetches the records for one debtor and
' loads them into the list. UpdateListAsync saves pending changes in three stages: an update sync
' batch, then a delete sync batch, then the full model list. It stops at the first failed reply.
' After a successful model update it refreshes lookup data for each added or modified item, and it
' bumps the parent record card's progress counter.
Imports PCM = Tortenix.Models
Imports SCM = Zendevio.Models
Imports SCVM = Zendevio.ViewModels
Imports PCVM = Tortenix.Core.ViewModels

Partial Public Class ExamSessionApplicantViewModelCollection
    Inherits PupilActivityViewModelCollection

#Region "Public Methods"

#Region "Asynchronous Methods"
    ''' <summary>
    ''' Returns the service reply after the list has been loaded, so callers can check its success
    ''' flag and models themselves.
    ''' </summary>
    Public Async Function GetItemsByDebtor(Debtor As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.ExamSessionApplicantModel))

        With New Tortenix.DataProxy.ExamSessionApplicantProxy()
            Dim lrc = Await .GetExamSessionApplicantByDebtorAsync(Debtor, False)
            LoadList(lrc)
            ' Lookups are fetched only when this collection is not a dependency of another view
            ' model, and the outcome is kept in LookupsLoaded.
            If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
            Return lrc
        End With

    End Function
#End Region

#End Region

#Region "Public Subs and Functions"

#Region "Asynchronous Methods"
    Public Overrides Async Function UpdateListAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' If no item has pending changes, no service call is made and this empty reply is returned
        ' as it is.
        Dim lr As New Tortenix.Xperios.Core.ServerReplyContext
        'Construct the proxy class for the web service
        With New Tortenix.DataProxy.ExamSessionApplicantProxy()

            Dim updList As New List(Of PCM.syncExamSessionApplicantModel)
            Dim delList As New List(Of Guid)
            ' Items with no ItemModelBase are skipped entirely, as are items with nothing added,
            ' modified or deleted.
            For Each item As ExamSessionApplicantViewModel In (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
                ' Only items whose lookup view model allows property changes are copied into
                ' the update sync batch, and only when they are not marked deleted. Deleted
                ' items reach the delete batch.
                If Not item.ItemModelBase.IsDeleted AndAlso item.LKExamSessionApplicantViewModel IsNot Nothing AndAlso item.LKExamSessionApplicantViewModel.ModifyProperties Then
                    ' Builds a flat sync model by copying each applicant field one by one, so a
                    ' new applicant field must also be added here to reach the sync batch.
                    Dim syncItem As New PCM.syncExamSessionApplicantModel
                    With syncItem
                        .ExamSessionApplicant = item.ExamSessionApplicant
                        .ExamSession = item.ExamSession
                        .PupilID = item.PupilID
                        .Debtor = item.Debtor
                        .Booker = item.Booker
                        .InvoiceTransID = item.InvoiceTransID
                        .Status = item.Status
                        .ApplicationDateTime = item.ApplicationDateTime
                        .ApplicationRef = item.ApplicationRef
                        .Fee = item.Fee
                        .DiscountCodeID = item.DiscountCodeID
                        .DiscountCodeAmt = item.DiscountCodeAmt
                        .Bursary1 = item.Bursary1
                        .Bursary2 = item.Bursary2
                        .Bursary1Amt = item.Bursary1Amt
                        .Bursary2Amt = item.Bursary2Amt
                        .GoodsValue = item.GoodsValue
                        .VATCode = item.VATCode
                        .VATRate = item.VATRate
                        .VATValue = item.VATValue
                        .InterestSource = item.InterestSource
                        .AdditionalInformationXML = item.AdditionalInformationXML
                        .AdditionalInformationForm = item.AdditionalInformationForm
                        .LeaveRequestDate = item.LeaveRequestDate
                        .LeaveRequestInfo = item.LeaveRequestInfo
                        .LeaveReason = item.LeaveReason
                        .LeaveReasonInfo = item.LeaveReasonInfo
                        .FinishDate = item.FinishDate
                        .ChangeRequestDate = item.ChangeRequestDate
                        .ChangeRequestInfo = item.ChangeRequestInfo
                        .ExamTime = item.ExamTime
                        .ExamCentre = item.ExamCentre
                        .UnavailableDates = item.UnavailableDates
                        .TeacherGivenPermission = item.TeacherGivenPermission
                        .PrerequisiteResult = item.PrerequisiteResult
                        .PrerequisiteDate = item.PrerequisiteDate
                        .ExamBoardGrade = item.ExamBoardGrade
                        .Subject = item.Subject
                        .Notes = item.Notes
                        .ExamSessionGrade = item.ExamSessionGrade
                        .AccompanistRequired = item.AccompanistRequired
                        .AccompanistCost = item.AccompanistCost
                        .Tags = item.Tags
                    End With
                    updList.Add(syncItem)
                ElseIf item.ItemModelBase.IsDeleted Then
                    ' Deleted items are sent by their ExamSessionApplicant Guid only. A
                    ' non-deleted item whose lookup is missing or forbids changes lands in neither
                    ' batch.
                    delList.Add(item.ExamSessionApplicant)
                End If
            Next

            ' Updates are sent before deletes. A failed reply at either stage is returned at once,
            ' and every later stage is skipped.
            If updList.Count > 0 Then
                lr = Await .UpdateExamSessionApplicantListToSyncAsync(True, updList, False)
                If Not lr.Success Then Return lr
            End If
            If delList.Count > 0 Then
                lr = Await .DeleteExamSessionApplicantListToSyncAsync(True, delList, False)
                If Not lr.Success Then Return lr
            End If

            ' Uses the same filter as the first loop, so this list also holds deleted items and
            ' items left out of the sync batches. Each ItemModelBase is cast to
            ' ExamSessionApplicantModel.
            Dim updateList = (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted Select CType(x.ItemModelBase, Tortenix.Xperios.Models.ExamSessionApplicantModel)).ToList
            If updateList.Count > 0 Then
                lr = Await .UpdateExamSessionApplicantListAsync(updateList, False)
                If lr.Success Then

                    'Refresh the lookup details of the items that have been added or modified
                    For Each esa As ExamSessionApplicantViewModel In (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                        ' Lookups are fetched one item at a time. A failed lookup reply leaves
                        ' that item's lookup model unchanged and does not affect the returned
                        ' reply.
                        Dim lrc = Await .ExamSessionApplicantLookupItemAsync(esa.ExamSessionApplicant, False)
                        If lrc.Success Then
                            If esa.LKExamSessionApplicantViewModel IsNot Nothing Then
                                esa.LKExamSessionApplicantViewModel.LKExamSessionApplicantModel = lrc.Model
                            End If
                        End If
                    Next
                End If
                ' Progress rises by one per call whenever the model list was sent, whether or not
                ' that update succeeded.
                If ParentRecordCardViewModel IsNot Nothing Then
                    With ParentRecordCardViewModel
                        .UpdateProgress += 1
                    End With
                End If
            End If
        End With
        ' Returns the most recent reply: the model-list update if it ran, otherwise the last sync
        ' batch reply, otherwise the initial empty reply.
        Return lr
    End Function
#End Region

#End Region

End Class
