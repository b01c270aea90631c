' PupilViewModel sends a pupil's pending change to the server and, in one overload, keeps a pupil
' lookup list in step with it. Both overloads check ItemModel's change flags. An added or modified
' pupil is copied into a new PupilModel and sent with UpdatePupilToSyncAsync. A deleted pupil is
' sent by PupilID alone with DeletePupilToSyncAsync. When a LKPupilViewModelCollection is passed,
' the save is followed by fetching the refreshed lookup item, which is either appended and made
' current or swapped into the matching entry. On delete, the matching entry is removed and the
' current selection is reset before the server delete is sent.
Partial Public Class PupilViewModel
    Implements IContactTypeViewModel, IPupilActivityParentViewModel, IActivityClientViewModel

#Region "Methods"
    ''' <summary>
    ''' Saves or deletes this pupil, then reflects the result in the lookup collection. If the pupil
    ''' is neither added, modified nor deleted, nothing happens.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(PupilProxy As DataProxy.PupilProxy, ByVal LKPupilViewModelCollection As LKPupilViewModelCollection) As Task
        ' The added-or-modified case is tested first, so the deleted branch is reached only when
        ' that flag is false.
        If ItemModel.WasAddedOrModified Then
            ' This snapshot of the current property values is everything the server receives. A
            ' property left out of this list, or out of the matching list in the other overload,
            ' is not saved.
            Dim PM As New Models.PupilModel With
                {
                    .PupilID = PupilID,
                    .PupilNo = PupilNo,
                    .Gender = Gender,
                    .GenderSelfIdentify = GenderSelfIdentify,
                    .UPID = UPID,
                    .DOB = DOB,
                    .Adult = Adult,
                    .MatureStudent = MatureStudent,
                    .SchoolYearOffset = SchoolYearOffset,
                    .DietaryNeeds = DietaryNeeds,
                    .MedicalNotes = MedicalNotes,
                    .MedicalInformationXML = MedicalInformationXML,
                    .EducationEstablishment = EducationEstablishment,
                    .DisabilityNote = DisabilityNote,
                    .Disability1 = Disability1,
                    .Disability2 = Disability2,
                    .Disability3 = Disability3,
                    .Disability4 = Disability4,
                    .Disability5 = Disability5,
                    .Disability6 = Disability6,
                    .Disability7 = Disability7,
                    .Disability8 = Disability8,
                    .LookedAfterChild = LookedAfterChild,
                    .SEND = SEND,
                    .BeenInCare = BeenInCare,
                    .TimeInCare = TimeInCare,
                    .YoungCarer = YoungCarer,
                    .Contact1ID = Contact1ID,
                    .Contact2ID = Contact2ID,
                    .Contact1RelationshipType = Contact1RelationshipType,
                    .Contact2RelationshipType = Contact2RelationshipType,
                    .ContactShareInfoQuestionDate = ContactShareInfoQuestionDate,
                    .Contact1ShareInfoAllowed = Contact1ShareInfoAllowed,
                    .Contact2ShareInfoAllowed = Contact2ShareInfoAllowed,
                    .Contact2IncludeInCorrespondence = Contact2IncludeInCorrespondence,
                    .NationalityCode = NationalityCode,
                    .EthnicGroup = EthnicGroup,
                    .EthnicitySelfIdentify = EthnicitySelfIdentify,
                    .Pronouns = Pronouns,
                    .FSM = FSM,
                    .PupilPremium = PupilPremium,
                    .ConsentDate1 = ConsentDate1,
                    .ConsentDate2 = ConsentDate2,
                    .ConsentDate3 = ConsentDate3,
                    .ConsentDate4 = ConsentDate4,
                    .ConsentDate5 = ConsentDate5,
                    .ConsentDate6 = ConsentDate6,
                    .ConsentGiven1 = ConsentGiven1,
                    .ConsentGiven2 = ConsentGiven2,
                    .ConsentGiven3 = ConsentGiven3,
                    .ConsentGiven4 = ConsentGiven4,
                    .ConsentGiven5 = ConsentGiven5,
                    .ConsentGiven6 = ConsentGiven6,
                    .Archive = Archive,
                    .DoctorsName = DoctorsName,
                    .DoctorsSurgery = DoctorsSurgery,
                    .DoctorsAddress = DoctorsAddress,
                    .AssistedPurchaseDate = AssistedPurchaseDate,
                    .DoctorsTelNo = DoctorsTelNo,
                    .PersonalEvacuationPlan = PersonalEvacuationPlan
                 }
            ' Awaiting the update before the lookup fetch below means the lookup is read only
            ' after the update call has finished.
            Dim Reply As Core.ServerReplyContext = Await PupilProxy.UpdatePupilToSyncAsync(True, PM)

            ' With no collection, only the server save happens, which matches what the
            ' single-argument overload does.
            If LKPupilViewModelCollection IsNot Nothing Then
                ' The lookup row is fetched by PupilID, so a newly added pupil must already carry
                ' its ID when this runs.
                Dim ReplyItem As Core.ServerLKModelReplyContext(Of Models.LKPupilModel) = Await PupilProxy.PupilLookupItemAsync(PupilID)

                ' If the fetch fails or returns no model, the lookup list is left as it was and no
                ' error is raised.
                If ReplyItem.Success AndAlso ReplyItem.Model IsNot Nothing Then
                    Dim LK As Models.LKPupilModel = ReplyItem.Model

                    ' A new pupil gets a fresh wrapper. A modified pupil reuses the wrapper
                    ' already in the list, so the list does not gain a second entry for the same
                    ' ID.
                    If ItemModel.WasAdded Then
                        ' Exit Function leaves the whole method here. The server save above has
                        ' already been awaited by this point.
                        If LKPupilViewModelCollection.VMLK Is Nothing Then Exit Function

                        Dim VMLK As New LKPupilViewModel With {.LKPupilModel = LK}
                        LKPupilViewModelCollection.VMLK.Add(VMLK)

                        ' Making the new entry current lets the just-added pupil become the active
                        ' lookup item.
                        Await LKPupilViewModelCollection.SetCurrentLKViewModelAsync(VMLK)
                    ElseIf LKPupilViewModelCollection IsNot Nothing Then
                        If LKPupilViewModelCollection.VMLK Is Nothing Then Exit Function

                        ' Entries are matched on PupilID and only the first match is updated. If
                        ' the pupil is not in the list, nothing changes.
                        Dim VMLK As LKPupilViewModel = LKPupilViewModelCollection.VMLK.Where(Function(item) item.LKPupilModel.PupilID = Me.PupilID).FirstOrDefault

                        If VMLK IsNot Nothing Then
                            ' Replacing the model on the existing wrapper keeps the same instance
                            ' in VMLK, rather than removing and re-adding it.
                            VMLK.LKPupilModel = LK ' to ensure property changed is raised
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            ' The deleted branch updates the local list before calling the server, so the entry
            ' disappears whatever the delete call later returns.
            Dim VMLK As LKPupilViewModel = Nothing

            If LKPupilViewModelCollection IsNot Nothing AndAlso LKPupilViewModelCollection.VMLK IsNot Nothing Then
                ' The first wrapper with this PupilID is found. If none exists, removal is
                ' skipped, but the selection reset below still runs.
                VMLK = LKPupilViewModelCollection.VMLK.Where(Function(item) item.LKPupilModel.PupilID = Me.PupilID).FirstOrDefault

                If VMLK IsNot Nothing Then
                    Dim LK As Models.LKPupilModel = VMLK.LKPupilModel

                    LKPupilViewModelCollection.VMLK.Remove(VMLK)
                End If

                ' The check uses the filtered view, not VMLK. For example, if the removed pupil
                ' was the only one visible under the current filter, the count is 0 and the
                ' current item is cleared. Otherwise SetSelectedAsync receives -1 instead of a
                ' neighbouring row being chosen.
                If LKPupilViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKPupilViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKPupilViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            Dim Reply As Core.ServerReplyContext
            ' The delete is sent by PupilID only, and it runs whether or not a collection was
            ' supplied.
            Reply = Await PupilProxy.DeletePupilToSyncAsync(True, PupilID)
        End If

    End Function

    ''' <summary>
    ''' Same server save and delete as the overload above, but with no lookup list to maintain.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(PupilProxy As DataProxy.PupilProxy) As Task
        If ItemModel.WasAddedOrModified Then
            ' This field list mirrors the one in the other overload, so the two must be kept
            ' identical for both paths to send the same data.
            Dim PM As New Models.PupilModel With
                {
                    .PupilID = PupilID,
                    .PupilNo = PupilNo,
                    .Gender = Gender,
                    .GenderSelfIdentify = GenderSelfIdentify,
                    .UPID = UPID,
                    .DOB = DOB,
                    .Adult = Adult,
                    .MatureStudent = MatureStudent,
                    .SchoolYearOffset = SchoolYearOffset,
                    .DietaryNeeds = DietaryNeeds,
                    .MedicalNotes = MedicalNotes,
                    .MedicalInformationXML = MedicalInformationXML,
                    .EducationEstablishment = EducationEstablishment,
                    .DisabilityNote = DisabilityNote,
                    .Disability1 = Disability1,
                    .Disability2 = Disability2,
                    .Disability3 = Disability3,
                    .Disability4 = Disability4,
                    .Disability5 = Disability5,
                    .Disability6 = Disability6,
                    .Disability7 = Disability7,
                    .Disability8 = Disability8,
                    .LookedAfterChild = LookedAfterChild,
                    .SEND = SEND,
                    .BeenInCare = BeenInCare,
                    .TimeInCare = TimeInCare,
                    .YoungCarer = YoungCarer,
                    .Contact1ID = Contact1ID,
                    .Contact2ID = Contact2ID,
                    .Contact1RelationshipType = Contact1RelationshipType,
                    .Contact2RelationshipType = Contact2RelationshipType,
                    .ContactShareInfoQuestionDate = ContactShareInfoQuestionDate,
                    .Contact1ShareInfoAllowed = Contact1ShareInfoAllowed,
                    .Contact2ShareInfoAllowed = Contact2ShareInfoAllowed,
                    .Contact2IncludeInCorrespondence = Contact2IncludeInCorrespondence,
                    .NationalityCode = NationalityCode,
                    .EthnicGroup = EthnicGroup,
                    .EthnicitySelfIdentify = EthnicitySelfIdentify,
                    .Pronouns = Pronouns,
                    .FSM = FSM,
                    .PupilPremium = PupilPremium,
                    .ConsentDate1 = ConsentDate1,
                    .ConsentDate2 = ConsentDate2,
                    .ConsentDate3 = ConsentDate3,
                    .ConsentDate4 = ConsentDate4,
                    .ConsentDate5 = ConsentDate5,
                    .ConsentDate6 = ConsentDate6,
                    .ConsentGiven1 = ConsentGiven1,
                    .ConsentGiven2 = ConsentGiven2,
                    .ConsentGiven3 = ConsentGiven3,
                    .ConsentGiven4 = ConsentGiven4,
                    .ConsentGiven5 = ConsentGiven5,
                    .ConsentGiven6 = ConsentGiven6,
                    .Archive = Archive,
                    .DoctorsName = DoctorsName,
                    .DoctorsSurgery = DoctorsSurgery,
                    .DoctorsAddress = DoctorsAddress,
                    .AssistedPurchaseDate = AssistedPurchaseDate,
                    .DoctorsTelNo = DoctorsTelNo,
                    .PersonalEvacuationPlan = PersonalEvacuationPlan
                 }
            Dim Reply As Core.ServerReplyContext = Await PupilProxy.UpdatePupilToSyncAsync(True, PM)
        ElseIf ItemModel.WasDeleted Then
            ' Only the ID is needed to delete, so no model is built on this path.
            Dim Reply As Core.ServerReplyContext = Await PupilProxy.DeletePupilToSyncAsync(True, PupilID)
        End If
    End Function

#End Region


End Class
