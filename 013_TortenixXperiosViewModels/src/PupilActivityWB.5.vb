' Commits the import's dependent records to the server in a fixed order of stages, then builds
' activity plans with their plan years and diary schedules and saves them. Each stage runs only
' when Parent.LinkModels holds a list under its key, turns each imported item into a server model
' and sends it through a proxy disposed by Using, reporting progress through ProgressAction. The
' first failed reply or caught exception is reported through ErrorAction and the method returns
' False, while records already written by earlier stages stay committed. The order matters: centre
' and parent contacts are written before debtors, which fetch an existing contact, and before
' pupils, which link to a parent contact; activities come before plans, and plans are saved before
' their diaries.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityWB
    Inherits ImportModelBase

    ''' <summary>
    ''' Returns True only when every stage whose key is present succeeds. Each list item is cast to
    ''' the stage's import type by For Each, so a list holding another type throws. In the charge,
    ''' remission, relationship, activity and invoice stages that exception reaches the caller,
    ''' because they have no Try, instead of being reported through ErrorAction.
    ''' </summary>
    Public Overrides Async Function CommitDependencyRecordsAsync(Parent As DataImportViewModel, ProgressAction As Action(Of Integer, Integer, String), ErrorAction As Action(Of String)) As Task(Of Boolean)

        ' Every imported rate is written with charge basis "P" and type "D" whatever the source
        ' held; only the code and description come from the import.
        If Parent.LinkModels.ContainsKey("ActivityRate") Then
            Dim DepList As List(Of IImportLinkedList) = Nothing
            DepList = Parent.LinkModels("ActivityRate")
            Using Proxy As New ActivityRateProxy
                ' Progress uses two call shapes: (total, 0, caption) opens a stage with its item
                ' count, and (0, -1, "") is sent once per item to advance it.
                ProgressAction.Invoke(DepList.Count, 0, "Charges")
                For Each D As ImportActivityRate In DepList
                    ProgressAction.Invoke(0, -1, "")
                    Dim NewCharge As New ActivityRateModel With {.ActivityRate = D.ActivityRate, .ActivityRateDsc = D.ActivityRateDsc,
                                                                 .ActivityRateChargeBasis = "P",
                                                                 .ActivityRateType = "D"}
                    ' Returning from inside the loop still disposes the proxy, because Using runs
                    ' Dispose on Return, so an early failure does not leak the connection.
                    Dim Reply = Await Proxy.UpdateActivityRateModelAsync(NewCharge)
                    If Not Reply.Success Then
                        ErrorAction.Invoke($"Commit failed {Reply.ErrorContext.Message}")
                        Return False
                    End If
                Next
            End Using
        End If
        If Parent.LinkModels.ContainsKey("Remission") Then
            Dim DepList As List(Of IImportLinkedList) = Nothing
            DepList = Parent.LinkModels("Remission")
            Using Proxy As New RemissionProxy
                ProgressAction.Invoke(DepList.Count, 0, "Remissions")
                For Each D As ImportRemission In DepList
                    ProgressAction.Invoke(0, -1, "")
                    ' Each imported remission starts with a value of zero and type "P"; only the
                    ' code and description are taken from the import.
                    Dim NewRemission As New RemissionModel With {.Remission = D.Remission, .RemissionDsc = D.RemissionDsc, .RemissionValue = 0, .RemissionType = "P"}
                    Dim Reply = Await Proxy.UpdateRemissionModelAsync(NewRemission)
                    If Not Reply.Success Then
                        ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed")} {Reply.ErrorContext.Message}")
                        Return False
                    End If
                Next
            End Using
        End If

        If (Parent.LinkModels.ContainsKey("RelationshipType")) Then
            Dim DepList As List(Of IImportLinkedList) = Nothing
            DepList = Parent.LinkModels("RelationshipType")
            Using Proxy As New RelationshipTypeProxy
                ProgressAction.Invoke(DepList.Count, 0, "RelationshipTypes")
                For Each D As ImportRelationshipType In DepList
                    ProgressAction.Invoke(0, -1, "")
                    ' ParentGuardianCarer is set True on every imported relationship type.
                    Dim NewType As New RelationshipTypeModel With {.RelationshipType = D.RelationshipType, .RelationshipTypeDsc = D.RelationshipTypeDsc, .ParentGuardianCarer = True}
                    Dim Reply = Await Proxy.UpdateRelationshipTypeModelAsync(NewType)
                    If Not Reply.Success Then
                        ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed")} {Reply.ErrorContext.Message}")
                        Return False
                    End If
                Next
            End Using
        End If

        ' Exceptions thrown by the proxies in this stage are reported with the centre-specific
        ' label, while failed replies use the generic commit label.
        Try
            Dim Reply As ServerReplyContext
            If (Parent.LinkModels.ContainsKey("Centre")) Then
                Dim DepList As List(Of IImportLinkedList) = Nothing
                DepList = Parent.LinkModels("Centre")
                Using Proxy As New CentreProxy
                    Using ContactProxy As New ContactProxy
                        ProgressAction.Invoke(DepList.Count, 0, "Contacts")
                        For Each D As ImportCentre In DepList
                            ProgressAction.Invoke(0, -1, "")
                            ' Each centre is first written as a non-individual contact that shares
                            ' the centre's ID, then as a CentreModel carrying only that ID. If the
                            ' contact write fails, the centre write is never attempted.
                            Dim NewContact As ContactModel = New ContactModel() With {.ContactID = D.CentreID, .Individual = False, .ContactName = D.CentreName}
                            Reply = Await ContactProxy.UpdateContactModelAsync(NewContact)
                            If Not Reply.Success Then
                                ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed")} {Reply.ErrorContext.Message}")
                                Return False
                            End If
                            Dim ExistCentre As New CentreModel() With {.CentreID = D.CentreID}
                            Reply = Await Proxy.UpdateCentreModelAsync(ExistCentre)
                            If Not Reply.Success Then
                                ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed")} {Reply.ErrorContext.Message}")
                                Return False
                            End If
                        Next
                    End Using
                End Using
            End If
        Catch ex As Exception
            ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailedCentre_Label", "Commit failed at Centre")} {ex.Message}")
            Return False
        End Try

        Try
            ' The block always runs; the key check inside decides whether there is any parent
            ' work.
            If True Then
                Dim DepList As List(Of IImportLinkedList) = Nothing
                If (Parent.LinkModels.ContainsKey("Parent")) Then
                    DepList = Parent.LinkModels("Parent")
                    Using Proxy As New ContactProxy
                        ProgressAction.Invoke(DepList.Count, 0, "Contacts")
                        For Each D As ImportParent In DepList
                            ProgressAction.Invoke(0, -1, "")
                            ' Parents become individual contacts keyed by ParentID. PrivateEmail
                            ' maps to Email, LandLine to LandLine1 and Mobile to Mobile1; other
                            ' contact fields keep the model's defaults.
                            Dim NewContact As ContactModel = New ContactModel() With {.ContactID = D.ParentID, .Individual = True, .Title = D.Title, .FirstName = D.FirstName,
                                     .LastName = D.LastName, .Email = D.PrivateEmail, .AddressLine1 = D.AddressLine1, .AddressLine2 = D.AddressLine2, .Town = D.Town,
                                     .County = D.County, .PostCode = D.PostCode, .LandLine1 = D.LandLine, .Mobile1 = D.Mobile}
                            Dim Reply = Await Proxy.UpdateContactModelAsync(NewContact)
                            If Not Reply.Success Then
                                ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed")} {Reply.ErrorContext.Message}")
                                Return False
                            End If
                        Next
                    End Using
                End If
            End If
        Catch ex As Exception
            ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailedParent_Label", "Commit failed at Parent")} {ex.Message}")
            Return False
        End Try

        Try
            If True Then
                Dim DepList As List(Of IImportLinkedList) = Nothing
                If (Parent.LinkModels.ContainsKey("Debtor")) Then
                    DepList = Parent.LinkModels("Debtor")
                    ' Both proxies are opened together and disposed together when the debtor loop
                    ' ends or returns early.
                    Using Proxy As New DebtorProxy, ContactProxy As New ContactProxy
                        ProgressAction.Invoke(DepList.Count, 0, "Debtors")
                        For Each D As ImportDebtor In DepList
                            ProgressAction.Invoke(0, -1, "")
                            ' The debtor's own ID is used as the contact key, so a debtor whose
                            ' contact does not already exist on the server fails here and stops
                            ' the whole commit.
                            Dim DContact As ServerModelReplyContext(Of ContactModel) = Await ContactProxy.GetContactModelAsync(D.Debtor)
                            If Not DContact.Success Then
                                ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailedDebtor_Label", "Commit failed at debtor")} {DContact.ErrorContext.Message}")
                                Return False
                            End If
                            ' The debtor carries the fetched contact as its ContactModel, and the
                            ' next line marks that contact Unmodified so the debtor update does
                            ' not flag it as changed.
                            Dim NewDebtor As New DebtorModel() With {.Debtor = D.Debtor, .AccountNo = D.AccountNo, .ContactModel = DContact.Model}
                            NewDebtor.ContactModel.ObjectState = ObjectStateEnum.Unmodified
                            Dim Reply = Await Proxy.UpdateDebtorModelAsync(NewDebtor)
                            If Not Reply.Success Then
                                ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed")} {Reply.ErrorContext.Message}")
                                Return False
                            End If
                        Next
                    End Using
                End If
            End If
        Catch ex As Exception
            ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailedDebtor_Label", "Commit failed at Debtor")} {ex.Message}")
            Return False
        End Try

        Try
            If True Then
                Dim DepList As List(Of IImportLinkedList) = Nothing
                If (Parent.LinkModels.ContainsKey("Pupil")) Then
                    DepList = Parent.LinkModels("Pupil")
                    Using Proxy As New PupilProxy, SchoolProxy As New PupilSchoolProxy, ContactProxy As New ContactProxy
                        ProgressAction.Invoke(DepList.Count, 0, "Pupils")
                        For Each D As ImportPupil In DepList
                            ProgressAction.Invoke(0, -1, "")
                            ' Pupils flagged as debtors skip both the contact write and the parent
                            ' link below. Every other pupil first gets an individual contact with
                            ' ContactID equal to PupilID and a blank title.
                            If Not D.PupilIsDebtor Then
                                Dim NewPupCon As ContactModel = New ContactModel() With {.ContactID = D.PupilID, .Individual = True, .Title = "", .FirstName = D.FirstName, .LastName = D.LastName}
                                Dim ContactReply As ServerReplyContext = Await ContactProxy.UpdateContactModelAsync(NewPupCon)
                                If Not ContactReply.Success Then
                                    ErrorAction.Invoke($"Commit failed {ContactReply.ErrorContext.Message}")
                                    Return False
                                End If
                            End If
                            Dim NewPupil As New PupilModel With {.PupilID = D.PupilID, .Adult = D.Adult, .MatureStudent = D.Mature, .PupilNo = D.PupilNo, .SEND = D.SEND, .DOB = D.DOB, .DietaryNeeds = D.DietaryNeeds, .MedicalNotes = D.MedicalNotes}
                            ' No nested contact is sent with the pupil; the pupil's contact was
                            ' written separately above.
                            NewPupil.ContactModel = Nothing
                            NewPupil.UPID = D.UPID
                            Dim GenderSelect = D.Gender
                            ' Only the codes "M", "F", "T" and "R" map to the gender values held
                            ' by Parent. Any other code, including an empty one, leaves Gender at
                            ' the model's default.
                            Select Case GenderSelect
                                Case "M"
                                    NewPupil.Gender = Parent.MaleGender
                                Case "F"
                                    NewPupil.Gender = Parent.FemaleGender
                                Case "T"
                                    NewPupil.Gender = Parent.Transgender
                                Case "R"
                                    NewPupil.Gender = Parent.RatherNotSayGender
                            End Select
                            ' Contact1 is linked to the imported parent only for non-debtor
                            ' pupils, so it relies on the parent stage having written a contact
                            ' with that ParentID.
                            If Not D.PupilIsDebtor Then
                                NewPupil.Contact1ID = D.ParentID
                                NewPupil.Contact1RelationshipType = D.RelationshipType
                            End If
                            Dim Reply = Await Proxy.UpdatePupilModelAsync(NewPupil)
                            If Not Reply.Success Then
                                ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed")} {Reply.ErrorContext.Message}")
                                Return False
                            End If
                            ' A school link is written only when a school ID was imported. Its
                            ' start date is today with the time dropped, so a run at 15:30 stores
                            ' midnight of that day.
                            If D.PupilSchoolID <> Guid.Empty Then
                                Dim NewPupSchool As New PupilSchoolModel With {.StartDate = Now.Date(), .PupilID = D.PupilID, .SchoolID = D.PupilSchoolID}
                                Reply = Await SchoolProxy.UpdatePupilSchoolModelAsync(NewPupSchool)
                                If Not Reply.Success Then
                                    ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailedPupilSchool_Label", "Commit failed at Pupil School")} {Reply.ErrorContext.Message}")
                                    Return False
                                End If
                            End If
                        Next
                    End Using
                End If
            End If
        Catch ex As Exception
            ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailedPupil_Label", "Commit failed at Pupil")} {ex.Message}")
            Return False
        End Try

        ' The group is found with the filter string "ActivityGroupDsc='Default'". A failed lookup
        ' aborts the commit, but a successful lookup with no rows leaves DefaultActivityGroup at
        ' Guid.Empty, and the activities are still saved with that empty group.
        If Parent.LinkModels.ContainsKey("Activity") Then
            Dim DefaultActivityGroup As Guid = Nothing

            Using ActivityGroupProxy As New ActivityGroupProxy
                Dim ReplyG = Await ActivityGroupProxy.ActivityGroupLookupAsync("ActivityGroupDsc='Default'")
                If Not ReplyG.Success Then
                    ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed")} - Can't Find Default Activity Group")
                    Return False
                End If

                If ReplyG.ModelList.Count > 0 Then
                    DefaultActivityGroup = ReplyG.ModelList(0).ActivityGroup
                End If

            End Using

            Dim DepList As List(Of IImportLinkedList) = Nothing
            DepList = Parent.LinkModels("Activity")
            Using Proxy As New ActivityProxy
                ProgressAction.Invoke(DepList.Count, 0, "Activities")
                For Each D As ImportActivity In DepList
                    ProgressAction.Invoke(0, -1, "")
                    Dim NewActivity As New ActivityModel With {.Activity = D.Activity, .ActivityDsc = D.ActivityDsc, .ActivityGroup = DefaultActivityGroup}
                    Dim Reply = Await Proxy.UpdateActivityModelAsync(NewActivity)
                    If Not Reply.Success Then
                        ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed")} {Reply.ErrorContext.Message}")
                        Return False
                    End If
                Next
            End Using
        End If

        Dim InvList As List(Of IImportLinkedList) = Nothing
        If (Parent.LinkModels.ContainsKey("Invoice")) Then
            InvList = Parent.LinkModels("Invoice")
            Using Proxy As New DLInvoiceProxy
                ' CreateSubLists(InvList, 100) groups the invoices so that each server call sends
                ' one block. A failing block aborts the commit, but blocks already sent stay
                ' saved.
                Dim Blocks = CreateSubLists(InvList, 100)
                For Each Block In Blocks
                    Dim DBList As New List(Of DLInvoiceModel)
                    ' The stage-opening progress call is issued again for every block, each time
                    ' with the count of the whole invoice list rather than the block.
                    ProgressAction.Invoke(InvList.Count, 0, "Invoices")
                    For Each D As ImportInvoice In Block
                        ProgressAction.Invoke(0, -1, "")
                        DBList.Add(New DLInvoiceModel With {.TransID = D.TransID, .TransDate = D.TransDate, .Debtor = D.Debtor, .Status = D.Status, .InvoiceHeading = D.InvoiceHeading, .AcademicYear = D.AcademicYear, .InvoiceType = D.InvoiceType})
                    Next
                    Dim Reply = Await Proxy.UpdateDLInvoiceModelListAsync(DBList)
                    If Not Reply.Success Then
                        ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed")} {Reply.ErrorContext.Message}")
                        Return False
                    End If
                Next
            End Using
        End If

        Dim Deplst As List(Of IImportLinkedList) = Nothing
        ' Activity plans are built in memory on a fresh collection and saved in one call after the
        ' loop, so a failure inside the loop writes nothing for this stage.
        If Parent.LinkModels.ContainsKey("ActivityPlan") Then
            Deplst = Parent.LinkModels("ActivityPlan")

            Parent.ActivityPlanViewModelCollection = New ActivityPlanViewModelCollection(Nothing, Me, False) With {.ComplexViewModel = False}
            ProgressAction.Invoke(Deplst.Count, 0, "ActivityPlans")

            For Each D As ImportActivityPlan In Deplst
                Try
                    ProgressAction.Invoke(0, -1, "")

                    ' Every plan gets the same start date: the start of Parent's academic year,
                    ' computed from the configured start month. The same date becomes the
                    ' confirmed date of the plan year below.
                    Dim ActPlan As ActivityPlanModel = New ActivityPlanModel With {.ActivityPlan = D.ActivityPlan, .ActivityPlanDsc = D.ActivityPlanDsc,
                                                                                    .ServiceType = D.ServiceType, .VenueID = D.VenueID,
                                                                                    .StartDate = CoreFunctions.AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth),
                                                                                    .Activity = D.Activity, .LinkedToTerms = True, .LedgerCode = Parent.LedgerCode}
                    If Parent.ActivityPlanViewModelCollection Is Nothing Then
                        Parent.ActivityPlanViewModelCollection = New ActivityPlanViewModelCollection(Nothing, Me, False) With {.ComplexViewModel = False}
                    End If
                    ' The plan view model is attached to Parent's shared plan collection and gets
                    ' its own empty year collection, which the year view model below joins.
                    Dim NActivityPlan As New ActivityPlanViewModel(Parent.ActivityPlanViewModelCollection, True, ActPlan, Nothing, False) With {.ActivityPlanYearViewModelCollection = New ActivityPlanYearViewModelCollection(Nothing, Me, False) With {.ComplexViewModel = False}}

                    ' Each plan gets exactly one plan year, created through AddActivityPlanYear
                    ' with a fresh GUID, weekly frequency "W", status "C", no rate and no
                    ' discount, set for Parent's academic year.
                    Dim ActPlanY As ActivityPlanYearModel = ActPlan.AddActivityPlanYear
                    ActPlanY.ActivityPlanYear = Guid.NewGuid()
                    ActPlanY.ActivityPlan = ActPlan.ActivityPlan
                    ActPlanY.AcademicYear = Parent.AcademicYearViewModel.AcademicYear
                    ActPlanY.ActivityRate = Nothing
                    ActPlanY.Frequency = "W"
                    ActPlanY.Discount = 0
                    ActPlanY.DiscountType = ""
                    ActPlanY.Status = "C"
                    ActPlanY.ConfirmedDate = ActPlan.StartDate
                    Dim ActPlanYVM As New ActivityPlanYearViewModel(NActivityPlan.ActivityPlanYearViewModelCollection, True, ActPlanY, Nothing, False)

                    Dim UnAvailable As New Dictionary(Of Guid, List(Of UnAvailable))
                    Dim UnAvailableStaff As New List(Of UnAvailable)

                    ' The first three terms are always listed, even when they have zero weeks,
                    ' while terms 4 to 6 are added only when positive. For example, weeks 12, 0,
                    ' 13, 6, 0, 0 give {12, 0, 13, 6}.
                    Dim WeeksInTerms As New List(Of Integer) From {D.Term1Weeks, D.Term2Weeks, D.Term3Weeks}
                    If D.Term4Weeks > 0 Then WeeksInTerms.Add(D.Term4Weeks)
                    If D.Term5Weeks > 0 Then WeeksInTerms.Add(D.Term5Weeks)
                    If D.Term6Weeks > 0 Then WeeksInTerms.Add(D.Term6Weeks)

                    ' When a teacher is set, that teacher is entered with an empty unavailability
                    ' list; the staff list passed to CreateSchedule stays empty.
                    If (D.TeacherID <> Guid.Empty) Then
                        UnAvailable.Add(D.TeacherID, New List(Of UnAvailable))
                    End If

                    If Parent.DiaryViewModelCollection Is Nothing Then
                        Parent.DiaryViewModelCollection = New DiaryViewModelCollection(Nothing, Me, False) With {.ComplexViewModel = False}
                    End If

                    ' CreateSchedule is called synchronously with the plan, its year, the academic
                    ' year, the term week list and the teacher map. A failed reply aborts before
                    ' any plan is saved.
                    Dim results As ServerReplyContext = CreateSchedule(NActivityPlan, ActPlanYVM, Parent.AcademicYearViewModel, D.ContactCategory, D.DayNo, D.StartTime, D.Duration, Nothing, "", "", WeeksInTerms, UnAvailable, UnAvailableStaff)

                    If Not results.Success Then
                        ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailedDiary_Label", "Commit failed on Diary Create")} {results.ErrorContext.Message}")
                        Return False
                    End If
                Catch ex As Exception
                    ' An exception for any single plan aborts the whole stage rather than skipping
                    ' that plan.
                    ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailedActivitySave_Label", "Commit failed on Activity Plan Save")} {ex.Message}")
                    Return False
                End Try
            Next

            ' A (0, 0, caption) call shows a waiting message without a count while the single save
            ' runs.
            ProgressAction.Invoke(0, 0, XperiosLanguage.GetLanguageString("SaveSchedule_Label", "Saving Schedule - Please wait..."))
            ' All plans built above are saved together in this one call; the diaries are saved
            ' only after it succeeds.
            Dim ReplySv As ServerReplyContext = Await Parent.ActivityPlanViewModelCollection.UpdateActivityPlansAsync
            If Not ReplySv.Success Then
                ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailedUpdate_Label", "Commit failed on Update")} {ReplySv.ErrorContext.Message}")
                Return False
            End If

            ' Diaries are saved per plan year. For each year, the diaries in the plan collection's
            ' own diary collection whose ActivityPlanYear matches are copied into a fresh
            ' collection and saved with ObjectStateActionEnum.All.
            For Each ActPlanVM As ActivityPlanViewModel In Parent.ActivityPlanViewModelCollection.VmList
                ProgressAction.Invoke(0, -1, "")

                For Each Ac In ActPlanVM.ActivityPlanYearViewModelCollection.VmList
                    Dim DiaryCollection As New DiaryViewModelCollection(Nothing, Me, False) With {.ComplexViewModel = False}
                    ' The diaries are taken from
                    ' Parent.ActivityPlanViewModelCollection.DiaryViewModelCollection, not from
                    ' Parent.DiaryViewModelCollection set up before scheduling.
                    For Each Diary In Parent.ActivityPlanViewModelCollection.DiaryViewModelCollection.VmList.Where(Function(x) x.ItemModel.ActivityPlanYear = Ac.ItemModel.ActivityPlanYear)
                        DiaryCollection.VmList.Add(Diary)
                    Next
                    Dim UpdateReply As ServerReplyContext = Await DiaryCollection.UpdateListAsync(ObjectStateActionEnum.All)
                    If Not UpdateReply.Success Then
                        ErrorAction.Invoke($"{XperiosLanguage.GetLanguageString("CommitFailedUpdate_Label", "Commit failed on Update")} {UpdateReply.ErrorContext.Message}")
                        Return False
                    End If
                Next
            Next
        End If

        ' Reached only when every stage whose key was present completed without a failed reply or
        ' exception.
        Return True
    End Function

End Class
