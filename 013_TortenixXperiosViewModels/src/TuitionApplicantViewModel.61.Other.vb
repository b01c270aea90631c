' Lines of another version moved out of TuitionApplicantViewModel.61.vb (out of the build, see the vbproj)
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Public Partial Class TuitionApplicantViewModel

    Public Overloads Async Function GetItem(ByVal id As Integer, Optional ByVal dependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        IncludeDependantsMask = dependantsMask
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If
        ' Lookups are fetched only for a stand-alone item, not one loaded within a parent
        ' collection.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()
        Dim ret = Await New TuitionApplicantProxy(UseMaster, False).GetTuitionApplicantAsync(id)
        If ret.Success Then
            ' A successful call with no record is turned into a failure with a not-found error
            ' for that ID.
            If ret.Model Is Nothing Then
                ret.ResultInformation = ""
                ret.Success = False
                ret.ErrorContext = New ErrorContext(String.Format("TuitionApplicant with ID {0} not found", id), "", "")
                Return ret.ToServerReplyContext
            Else
                Me.ItemModel = ret.Model
                Await LoadLinkedTablesAsync()
                Await AfterGetItemAsync()
                ' Reset after the linked tables and post-load hook, so the freshly loaded
                ' record is not reported as changed.
                Modified = False
            End If
        End If
        Return ret.ToServerReplyContext
    End Function

    Protected Overloads Overrides Async Function BeforeUpdateItem() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overloads Overrides Async Function AfterUpdateItemAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overloads Overrides Async Function UpdateUserCodeAsync() As Task(Of ServerReplyContext)
        Dim toRet As ServerReplyContext
        Dim tuitionApplicantProxy As TuitionApplicantProxy = Nothing
        toRet = Await BeforeUpdateUserCodeAsync()
        If toRet.Success Then
            tuitionApplicantProxy = New TuitionApplicantProxy(UseMaster, False)
            ' Each step runs only if the one before it succeeded, and the first failing result
            ' is what gets returned.
            toRet = Await tuitionApplicantProxy.UpdateTuitionApplicantAsync(ItemModel)
        End If
        If toRet.Success Then
            toRet = Await AfterUpdateUserCodeAsync()
        End If
        If toRet.Success Then
            ' Cleared only after the save and the post-update hook both succeed, so a failed
            ' save keeps the item marked as changed.
            Modified = False
            ' Reached only when every earlier step succeeded, so the proxy is never Nothing
            ' here; on a failed pre-update hook it stays unset and this call is skipped.
            Await UpdateLKDataAsync(tuitionApplicantProxy)
        End If
        Return toRet
    End Function

    Public Overloads Async Function UpdateToSync(ByVal tuitionApplicantProxy As TuitionApplicantProxy) As Task
        ' An added or modified item is checked before deletion. If neither flag is set,
        ' nothing is queued.
        If ItemModel.WasAddedOrModified Then
            ' The queued model is copied from this view model's properties, not from
            ' ItemModel.
            Dim model As New TuitionApplicantModel With {.TuitionApplicant = TuitionApplicant, .PupilID = PupilID, .Booker = Booker, .ServiceType = ServiceType, .VenueContactID = VenueContactID, .Debtor = Debtor, .ProspectusItem = ProspectusItem, .ActivityPlan = ActivityPlan, .ApplicationDateTime = ApplicationDateTime, .ApplicationRef = ApplicationRef, .Status = Status, .InterestSource = InterestSource, .StartDate = StartDate, .HireRequired = HireRequired, .CurrentLevel = CurrentLevel, .AdditionalInformationForm = AdditionalInformationForm, .AdditionalInformationXML = AdditionalInformationXML, .HireInformationForm = HireInformationForm, .HireInformationXML = HireInformationXML, .Activity = Activity, .TeacherID = TeacherID, .Subject = Subject, .ActivityPlanType = ActivityPlanType, .ActivityRate = ActivityRate, .VATCode = VATCode, .VATRate = VATRate, .Fee = Fee, .Bursary1 = Bursary1, .Bursary1Amt = Bursary1Amt, .Bursary2 = Bursary2, .Bursary2Amt = Bursary2Amt, .Remission = Remission, .RemissionAmt = RemissionAmt, .Subsidy = Subsidy, .SubsidyAmt = SubsidyAmt, .DiscountDsc = DiscountDsc, .Discount = Discount, .SiblingDiscountType = SiblingDiscountType, .SiblingDiscountValue = SiblingDiscountValue, .SiblingDiscount = SiblingDiscount, .MultiDiscountType = MultiDiscountType, .MultiDiscountValue = MultiDiscountValue, .MultiDiscount = MultiDiscount, .GoodsValue = GoodsValue, .VATValue = VATValue, .Narrative = Narrative, .LedgerCode = LedgerCode, .FinishDate = FinishDate, .LeaveReason = LeaveReason, .Tags = Tags, .OfferDate = OfferDate, .Notes = Notes, .OfferDetails = OfferDetails, .RejectionDetails = RejectionDetails, .ChangeRequestDate = ChangeRequestDate, .ChangeRequestInfo = ChangeRequestInfo, .LeaveRequestNotificationDate = LeaveRequestNotificationDate, .LeaveRequestDate = LeaveRequestDate, .LeaveRequestInfo = LeaveRequestInfo, .LeaveReasonInfo = LeaveReasonInfo, .HireID = HireID, .AcademicYear = AcademicYear, .TransferedFrom = TransferedFrom, .PupilFirstName = PupilFirstName, .PupilLastName = PupilLastName, .PupilSchoolYear = PupilSchoolYear, .PupilSchoolClass = PupilSchoolClass, .PupilDOB = PupilDOB, .Gender = Gender, .ParentGuardianEmail = ParentGuardianEmail, .LastConnectionRequest = LastConnectionRequest, .ConnectionRequestCnt = ConnectionRequestCnt, .AcceptedDate = AcceptedDate, .ProgressedFrom = ProgressedFrom, .ProgressedNotification = ProgressedNotification, .Term1InvoiceLineID = Term1InvoiceLineID, .Term2InvoiceLineID = Term2InvoiceLineID, .Term3InvoiceLineID = Term3InvoiceLineID, .Term4InvoiceLineID = Term4InvoiceLineID, .Term5InvoiceLineID = Term5InvoiceLineID, .Term6InvoiceLineID = Term6InvoiceLineID}
            Await tuitionApplicantProxy.UpdateTuitionApplicantToSyncAsync(True, model)
        ElseIf ItemModel.WasDeleted Then
            ' A deletion queues only the TuitionApplicant value, not the full record.
            Await tuitionApplicantProxy.DeleteTuitionApplicantToSyncAsync(True, TuitionApplicant)
        End If
    End Function

End Class
