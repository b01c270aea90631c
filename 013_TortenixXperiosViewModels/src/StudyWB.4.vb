' Commits the records of a study import to the server group by group. Each group is read from
' Parent.LinkModels by its key and is skipped when that key is absent. The fixed order lets later
' groups refer to IDs written earlier: contacts come before the centres, pupils and debtors built
' on them, invoices before the receipts and study members that point at them, studies before their
' members and items, and activities before activity plans. Each group reports its size through
' ProgressAction and then one tick per record. The first failed server reply or caught exception
' goes to ErrorAction and ends the commit with False.
Imports Tortenix.Xperios.Services
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Partial Public Class StudyWB
    Inherits ImportModelBase

    ''' <summary>
    ''' Returns True once every group present in Parent.LinkModels has been written, and False at
    ''' the first failure. Groups sent before a failure are not undone here. ProgressAction gets
    ''' (total, 0, caption) at the start of a group and (0, -1, empty) for each record. ErrorAction
    ''' gets a label from GetLanguageString followed by the server's or the exception's message.
    ''' </summary>
    Public Overrides Async Function CommitDependencyRecordsAsync(Parent As DataImportViewModel, ProgressAction As Action(Of Integer, Integer, String), ErrorAction As Action(Of String)) As Task(Of Boolean)
        ' These lists are filled section by section from Parent.LinkModels. InvoiceList keeps its
        ' value past the invoice section because the study member section looks up each member's
        ' invoice in it.
        Dim LinkedModels As List(Of IImportLinkedList)
        Dim ContactList As List(Of IImportLinkedList)
        Dim DebtorList As List(Of IImportLinkedList)
        Dim PupilList As List(Of IImportLinkedList)
        Dim InvoiceList As List(Of IImportLinkedList)
        Dim StudyList As List(Of IImportLinkedList)
        Dim StudyMemberList As List(Of IImportLinkedList)
        Dim StudyItemList As List(Of IImportLinkedList)
        Dim ActivityList As List(Of IImportLinkedList)
        Dim ActivityPlanList As List(Of IImportLinkedList)


        ' The centre, parent, debtor and pupil sections each sit in their own Try, so an exception
        ' there is reported through ErrorAction with a section label. The later sections have no
        ' Try around their server calls, so an exception from those calls leaves the method.
        Try
            Dim CentreList As List(Of IImportLinkedList)
            CentreList = Nothing
            If Parent.LinkModels.ContainsKey("Centre") Then
                CentreList = Parent.LinkModels("Centre")
                ' Both proxies are created once for the whole group and disposed by Using even
                ' when a Return False leaves the loop early.
                Using Centres As New CentreProxy
                    Using CentreContacts As New ContactProxy
                        ' Each centre is written twice. First it goes out as a non-individual
                        ' contact whose ContactID is the CentreID. Then it goes out as a centre
                        ' record with that same ID, after the contact has been accepted.
                        ProgressAction(CentreList.Count, 0, "Contacts")
                        For Each ImportCentre As ImportCentre In CentreList
                            ProgressAction(0, -1, "")
                            Dim NewCentre As New ContactModel With {.ContactID = ImportCentre.CentreID, .Individual = False, .ContactName = ImportCentre.CentreName}
                            Dim CentreContactResponse As ServerReplyContext = Await CentreContacts.UpdateContactModelAsync(NewCentre)
                            ' A failed reply stops the whole commit at once, so centres after this
                            ' one are not sent.
                            If Not CentreContactResponse.Success Then
                                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & CentreContactResponse.ErrorContext.Message)
                                Return False
                            End If
                            Dim NewCentre2 As New CentreModel With {.CentreID = ImportCentre.CentreID}
                            Dim CentreResponse As ServerReplyContext = Await Centres.UpdateCentreModelAsync(NewCentre2)
                            If Not CentreResponse.Success Then
                                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & CentreResponse.ErrorContext.Message)
                                Return False
                            End If
                        Next
                    End Using
                End Using
            End If
        Catch ex As Exception
            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedCentre_Label", "Commit failed at Centre") & " " & ex.Message)
            Return False
        End Try

        ' Relationship types are written before pupils, which carry one as
        ' Contact1RelationshipType. Every imported type is marked as ParentGuardianCarer, whatever
        ' its description.
        If Parent.LinkModels.ContainsKey("RelationshipType") Then
            Dim RelationshipTypeList As List(Of IImportLinkedList)
            RelationshipTypeList = Nothing
            RelationshipTypeList = Parent.LinkModels("RelationshipType")
            Using RelationshipTypes As New RelationshipTypeProxy
                ProgressAction(RelationshipTypeList.Count, 0, "RelationshipTypes")
                For Each ImportRelationshipType As ImportRelationshipType In RelationshipTypeList
                    ProgressAction(0, -1, "")
                    Dim NewRelationshipType As New RelationshipTypeModel With {.RelationshipType = ImportRelationshipType.RelationshipType, .RelationshipTypeDsc = ImportRelationshipType.RelationshipTypeDsc, .ParentGuardianCarer = True}
                    Dim RelationshipTypeResponse As ServerReplyContext = Await RelationshipTypes.UpdateRelationshipTypeModelAsync(NewRelationshipType)
                    If Not RelationshipTypeResponse.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & RelationshipTypeResponse.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        Try
            ' Parent contacts use ParentID as ContactID and are marked as individuals. Pupils
            ' later point at them through Contact1ID. Only the private email, one landline and one
            ' mobile are carried over.
            If Parent.LinkModels.ContainsKey("Parent") Then
                ContactList = Nothing
                ContactList = Parent.LinkModels("Parent")
                Using ParentContacts As New ContactProxy
                    ProgressAction(ContactList.Count, 0, "Contacts")
                    For Each ImportParent As ImportParent In ContactList
                        ProgressAction(0, -1, "")
                        Dim NewParent As New ContactModel With {.ContactID = ImportParent.ParentID, .Individual = True, .Title = ImportParent.Title, .FirstName = ImportParent.FirstName, .LastName = ImportParent.LastName, .Email = ImportParent.PrivateEmail, .AddressLine1 = ImportParent.AddressLine1, .AddressLine2 = ImportParent.AddressLine2, .Town = ImportParent.Town, .County = ImportParent.County, .PostCode = ImportParent.PostCode, .LandLine1 = ImportParent.LandLine, .Mobile1 = ImportParent.Mobile}
                        Dim ContactResponse As ServerReplyContext = Await ParentContacts.UpdateContactModelAsync(NewParent)
                        If Not ContactResponse.Success Then
                            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ContactResponse.ErrorContext.Message)
                            Return False
                        End If
                    Next
                End Using
            End If
        Catch ex As Exception
            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedParent_Label", "Commit failed at Parent") & " " & ex.Message)
            Return False
        End Try


        Try
            If Parent.LinkModels.ContainsKey("Debtor") Then
                DebtorList = Nothing
                DebtorList = Parent.LinkModels("Debtor")
                ' Debtors come after the parent contacts because each debtor is built around a
                ' contact that already exists on the server.
                Using Debtors As New DebtorProxy
                    Using DebtorContacts As New ContactProxy
                        ProgressAction(DebtorList.Count, 0, "Debtors")
                        For Each ImportDebtor As ImportDebtor In DebtorList
                            ProgressAction(0, -1, "")
                            ' The contact is fetched by the debtor's own ID, so a contact with
                            ' that ID must already be stored. A failed lookup ends the commit with
                            ' the debtor label.
                            Dim DebtorContact As ServerModelReplyContext(Of ContactModel) = Await DebtorContacts.GetContactModelAsync(ImportDebtor.Debtor)

                            If Not DebtorContact.Success Then
                                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedDebtor_Label", "Commit failed at debtor") & " " & DebtorContact.ErrorContext.Message)
                                Return False
                            End If

                            ' The debtor carries the fetched contact model rather than a newly
                            ' built one. Its state is set to Modified before the debtor update
                            ' sends it along.
                            Dim ExistingDebtor As DebtorModel = New DebtorModel With {.Debtor = ImportDebtor.Debtor, .AccountNo = ImportDebtor.AccountNo, .ContactModel = DebtorContact.Model}
                            ExistingDebtor.ContactModel.ObjectState = DataEnums.ObjectStateEnum.Modified
                            Dim Response As ServerReplyContext = Await Debtors.UpdateDebtorModelAsync(ExistingDebtor)
                            If Not Response.Success Then
                                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & Response.ErrorContext.Message)
                                Return False
                            End If
                        Next
                    End Using
                End Using
            End If
        Catch ex As Exception
            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedDebtor_Label", "Commit failed at debtor") & " " & ex.Message)
            Return False
        End Try


        Try
            If Parent.LinkModels.ContainsKey("Pupil") Then
                PupilList = Nothing
                PupilList = Parent.LinkModels("Pupil")
                Using Pupils As New PupilProxy
                    Using PupilSchools As New PupilSchoolProxy
                        Using PupilContacts As New ContactProxy
                            ProgressAction(PupilList.Count, 0, "Pupils")
                            For Each ImportPupil As ImportPupil In PupilList
                                ProgressAction(0, -1, "")
                                ' Each pupil first gets a contact with the pupil's ID, an empty
                                ' title and the imported names. This contact is written before the
                                ' pupil record that shares that ID.
                                Dim NewPupilContact As New ContactModel With {.ContactID = ImportPupil.PupilID, .Individual = True, .Title = "", .FirstName = ImportPupil.FirstName, .LastName = ImportPupil.LastName}
                                Dim PupilContactResponse As ServerReplyContext = Await PupilContacts.UpdateContactModelAsync(NewPupilContact)
                                If Not PupilContactResponse.Success Then
                                    ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & PupilContactResponse.ErrorContext.Message)
                                    Return False
                                End If
                                ' ContactModel is left Nothing. The pupil's link to its parent
                                ' goes only through Contact1ID and Contact1RelationshipType, whose
                                ' targets were written in the parent and relationship type
                                ' sections. SEND is converted with CBool.
                                Dim NewPupil As New PupilModel With {.PupilID = ImportPupil.PupilID, .Adult = ImportPupil.Adult, .PupilNo = ImportPupil.PupilNo, .SEND = CBool(ImportPupil.SEND), .DOB = ImportPupil.DOB, .DietaryNeeds = ImportPupil.DietaryNeeds, .MedicalNotes = ImportPupil.MedicalNotes, .ContactModel = Nothing, .Contact1ID = ImportPupil.ParentID, .Contact1RelationshipType = ImportPupil.RelationshipType}
                                ' Gender codes M, F, T and R map to the gender values held by
                                ' Parent. Any other code, including an empty one, matches no case
                                ' and leaves Gender as the new model had it.
                                Select Case ImportPupil.Gender
                                    Case "M"
                                        NewPupil.Gender = Parent.MaleGender
                                    Case "F"
                                        NewPupil.Gender = Parent.FemaleGender
                                    Case "T"
                                        NewPupil.Gender = Parent.Transgender
                                    Case "R"
                                        NewPupil.Gender = Parent.RatherNotSayGender
                                End Select
                                Dim PupilResponse As ServerReplyContext = Await Pupils.UpdatePupilModelAsync(NewPupil)
                                If Not PupilResponse.Success Then
                                    ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & PupilResponse.ErrorContext.Message)
                                    Return False
                                End If

                                ' A school link is written only when the pupil has a non-empty
                                ' school ID. Its start date is today's date without the time, so
                                ' the same import run on a later day gives a later start.
                                If ImportPupil.PupilSchoolID <> Guid.Empty Then
                                    Dim NewSchool As New PupilSchoolModel With {.StartDate = Date.Now.Date, .PupilID = ImportPupil.PupilID, .SchoolID = ImportPupil.PupilSchoolID}
                                    Dim SchoolResponse As ServerReplyContext = Await PupilSchools.UpdatePupilSchoolModelAsync(NewSchool)
                                    If Not SchoolResponse.Success Then
                                        ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & SchoolResponse.ErrorContext.Message)
                                        Return False
                                    End If
                                End If
                            Next
                        End Using
                    End Using
                End Using
            End If
        Catch ex As Exception
            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedPupil_Label", "Commit failed at Pupil") & " " & ex.Message)
            Return False
        End Try


        ' Unlike the sections above, the invoice section has no Try. A proxy exception here is not
        ' turned into an ErrorAction message.
        InvoiceList = Nothing
        If Parent.LinkModels.ContainsKey("Invoice") Then
            InvoiceList = Parent.LinkModels("Invoice")
            Using Invoices As New DLInvoiceProxy
                Using Receipts As New DLReceiptProxy
                    ProgressAction(InvoiceList.Count, 0, "Invoices & Receipts")
                    ' CreateSubLists splits the invoices using 100 as the slice size. Each slice
                    ' then goes to the server in one list update per model type instead of one
                    ' call per record. Within a slice all invoices are sent before any receipt, so
                    ' each receipt's InvoiceTransID names an invoice already written.
                    Dim InvoiceSlices As List(Of List(Of IImportLinkedList)) = CreateSubLists(Of IImportLinkedList)(InvoiceList, 100)
                    For Each Slice As List(Of IImportLinkedList) In InvoiceSlices
                        Dim NewInvoices As New List(Of DLInvoiceModel)
                        Dim NewReceipts As New List(Of DLReceiptModel)
                        For Each ImportInvoice As ImportInvoice In Slice
                            ProgressAction(0, -1, "")
                            ' The heading gets an "Invoice for " prefix in front of the imported
                            ' text. AcademicYear and InvoiceType are read through .Value.
                            Dim NewInvoice As New DLInvoiceModel With {.TransID = ImportInvoice.TransID, .TransDate = ImportInvoice.TransDate, .Debtor = ImportInvoice.Debtor, .Status = ImportInvoice.Status, .InvoiceHeading = "Invoice for " & ImportInvoice.InvoiceHeading, .AcademicYear = ImportInvoice.AcademicYear.Value, .InvoiceType = ImportInvoice.InvoiceType.Value}
                            NewInvoices.Add(NewInvoice)
                            'Add Receipt for any invoice that is before it
                            If ImportInvoice.OutstandingBalance < ImportInvoice.GoodsValue Then
                                ' The receipt amount is the part already paid. For example,
                                ' GoodsValue 250 with OutstandingBalance 100 gives a receipt of
                                ' 150, tied to the invoice by InvoiceTransID. A fully outstanding
                                ' invoice gets no receipt, and neither does one whose balance
                                ' exceeds its goods value. Each receipt has a new TransID and
                                ' carries the current date and time, not the invoice date.
                                Dim NewReceipt As New DLReceiptModel With {.TransID = Guid.NewGuid, .TransDate = Date.Now, .TransValue = (ImportInvoice.GoodsValue - ImportInvoice.OutstandingBalance), .Debtor = ImportInvoice.Debtor, .Narrative = XperiosLanguage.GetLanguageString("PaymentBeforeStudyImport_Label", "Payment Received before study import"), .ReceiptType = 2, .InvoiceTransID = ImportInvoice.TransID, .Status = "A", .ChequeNo = "", .PaySlipNo = ""}
                                NewReceipts.Add(NewReceipt)
                            End If
                        Next
                        ' A failed invoice reply ends the commit before this slice's receipts are
                        ' sent.
                        Dim InvoiceResponse As ServerReplyContext = Await Invoices.UpdateDLInvoiceModelListAsync(NewInvoices)
                        If Not InvoiceResponse.Success Then
                            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & InvoiceResponse.ErrorContext.Message)
                            Return False
                        End If
                        ' The receipt list is sent even when no invoice in the slice qualified, so
                        ' the proxy can receive an empty list.
                        Dim ReceiptResponse As ServerReplyContext = Await Receipts.UpdateDLReceiptModelListAsync(NewReceipts)
                        If Not ReceiptResponse.Success Then
                            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ReceiptResponse.ErrorContext.Message)
                            Return False
                        End If
                    Next
                End Using
            End Using
        End If


        LinkedModels = Nothing
        If Parent.LinkModels.ContainsKey("Bursary") Then
            LinkedModels = Parent.LinkModels("Bursary")
            Using Bursarys As New BursaryProxy
                ProgressAction(LinkedModels.Count, 0, "Bursary")
                For Each ImportBursary As ImportBursary In LinkedModels
                    ProgressAction(0, -1, "")
                    ' Bursaries are written before study members, whose Bursary1 and Bursary2 are
                    ' copied from their invoices.
                    Dim NewBursary As New BursaryModel With {.Bursary = ImportBursary.BursaryID, .BursaryDsc = ImportBursary.BursaryDsc}
                    Dim BursaryResponse As ServerReplyContext = Await Bursarys.UpdateBursaryModelAsync(NewBursary)
                    If Not BursaryResponse.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedBursary_Label", "Commit failed at bursary") & " " & BursaryResponse.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If


        StudyList = Nothing
        If Parent.LinkModels.ContainsKey("Study") Then
            StudyList = Parent.LinkModels("Study")
            Using Studys As New StudyProxy
                ProgressAction(StudyList.Count, 0, "Study")
                For Each ImportStudy As ImportStudy In StudyList
                    ProgressAction(0, -1, "")
                    ' Each study spans the academic year of Parent.AcademicYearViewModel. Its
                    ' start and end are computed from the year number and the configured starting
                    ' month, and payment falls due on that same end date. Status is set to L, and
                    ' the service type and VAT code come from Parent rather than the import.
                    Dim NewStudy As New StudyModel With {.Study = ImportStudy.StudyID, .StudyDsc = ImportStudy.StudyDsc, .StudyCode = ImportStudy.StudyCode, .ServiceType = Parent.StudyServiceType, .StartDate = CoreFunctions.AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth), .EndDate = CoreFunctions.AcademicYearEnds(Parent.AcademicYearViewModel.AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth), .StudyStatus = "L", .VATCode = Parent.VatCode, .PaymentDueBy = CoreFunctions.AcademicYearEnds(Parent.AcademicYearViewModel.AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth)}
                    Dim StudyResponse As ServerReplyContext = Await Studys.UpdateStudyModelAsync(NewStudy)
                    If Not StudyResponse.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedStudy_Label", "Commit failed at studies") & " " & StudyResponse.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        StudyMemberList = Nothing
        If Parent.LinkModels.ContainsKey("StudyMember") Then
            StudyMemberList = Parent.LinkModels("StudyMember")
            ' Members follow studies, pupils, debtors and invoices, since each member refers to
            ' one of each by ID.
            Using StudyMembers As New StudyMemberProxy
                ProgressAction(StudyMemberList.Count, 0, "Study Members")
                ' Members are batched with the same slice size as invoices, one list update per
                ' slice.
                Dim StudyMemberSlices As List(Of List(Of IImportLinkedList)) = CreateSubLists(Of IImportLinkedList)(StudyMemberList, 100)
                For Each ImportList As List(Of IImportLinkedList) In StudyMemberSlices
                    Dim NewMembers As New List(Of StudyMemberModel)
                    ' Each member's InvoiceTransID must match an invoice from the Invoice group.
                    ' The lookup below uses First, which throws when nothing matches, and since
                    ' this section has no Try, that exception leaves the method.
                    For Each ImportMember As ImportStudyMember In ImportList
                        ProgressAction(0, -1, "")
                        ' Members start with status A and an accept date of now. Their free text
                        ' fields are set to empty strings, and the VAT code comes from Parent.
                        Dim NewMember As New StudyMemberModel With {.StudyMember = ImportMember.StudyMemberID, .Study = ImportMember.StudyID, .PupilID = ImportMember.PupilID, .InvoiceTransID = ImportMember.InvoiceTransID, .Debtor = ImportMember.DebtorID, .Status = "A", .AcceptDate = Date.Now, .LeaveRequestInfo = "", .LeaveReasonInfo = "", .VATCode = Parent.VatCode, .ApplicationRef = "", .Notes = "", .ChangeRequestInfo = "", .OfferInfo = "", .Tags = ""}

                        ' The bursaries and the balance are those of the member's own invoice.
                        Dim MemberInvoice As ImportInvoice = InvoiceList.Cast(Of ImportInvoice).First(Function(Inv) Inv.TransID = ImportMember.InvoiceTransID)
                        ' Empty bursary IDs on the invoice are not copied, so the member keeps the
                        ' default bursary values of a new model.
                        If Not MemberInvoice.Bursary1ID = Guid.Empty Then
                            NewMember.Bursary1 = MemberInvoice.Bursary1ID
                        End If
                        If Not MemberInvoice.Bursary2ID = Guid.Empty Then
                            NewMember.Bursary2 = MemberInvoice.Bursary2ID
                        End If
                        ' A member whose invoice has nothing outstanding is switched to status P.
                        ' For example, a balance of 0 gives P, while a balance of 0.01 keeps A.
                        If MemberInvoice.OutstandingBalance = 0 Then
                            NewMember.Status = "P"
                        End If
                        NewMembers.Add(NewMember)
                    Next
                    ' A failed reply for one slice ends the commit, and slices after it are not
                    ' sent.
                    Dim Response As ServerReplyContext = Await StudyMembers.UpdateStudyMemberModelListAsync(NewMembers)
                    If Not Response.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedStudyMember_Label", "Commit failed at study member") & " " & Response.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        StudyItemList = Nothing
        If Parent.LinkModels.ContainsKey("StudyItem") Then
            StudyItemList = Parent.LinkModels("StudyItem")
            Using StudyItems As New StudyItemProxy
                ProgressAction(StudyItemList.Count, 0, "StudyItem")
                Dim StudyItemSlices As List(Of List(Of IImportLinkedList)) = CreateSubLists(Of IImportLinkedList)(StudyItemList, 100)
                For Each StudyItemSlice As List(Of IImportLinkedList) In StudyItemSlices
                    Dim StudyItems2Update As New List(Of StudyItemModel)
                    For Each ImportStudyItem As ImportStudyItem In StudyItemSlice
                        ProgressAction(0, -1, "")
                        ' Cost is converted with CDec. The item links to its study through
                        ' StudyID, which was written in the study section.
                        Dim NewStudyItem As New StudyItemModel With {.StudyItem = ImportStudyItem.StudyItemID, .StudyItemDsc = ImportStudyItem.StudyItemDsc, .Study = ImportStudyItem.StudyID, .StudyItemType = ImportStudyItem.StudyItemType, .Cost = CDec(ImportStudyItem.Cost), .LedgerCode = ImportStudyItem.LedgerCode}
                        StudyItems2Update.Add(NewStudyItem)
                    Next
                    ' Items are sent one slice at a time with a single list update per slice.
                    Dim StudyItemResponse As ServerReplyContext = Await StudyItems.UpdateStudyItemModelListAsync(StudyItems2Update)
                    If Not StudyItemResponse.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedStudyItem_Label", "Commit failed at study items") & " " & StudyItemResponse.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        If Parent.LinkModels.ContainsKey("Activity") Then
            ActivityList = Nothing
            ActivityList = Parent.LinkModels("Activity")
            Using Activitys As New ActivityProxy
                ProgressAction(ActivityList.Count, 0, "Activitys")
                For Each ImportActivity As ImportActivity In ActivityList
                    ProgressAction(0, -1, "")
                    ' Activities are written one by one before the activity plans, which name one
                    ' through their Activity field.
                    Dim NewActivity As New ActivityModel With {.Activity = ImportActivity.Activity, .ActivityDsc = ImportActivity.ActivityDsc}
                    Dim ActivityResponse As ServerReplyContext = Await Activitys.UpdateActivityModelAsync(NewActivity)
                    If Not ActivityResponse.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ActivityResponse.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        If Parent.LinkModels.ContainsKey("ActivityPlan") Then
            ActivityPlanList = Nothing
            ActivityPlanList = Parent.LinkModels("ActivityPlan")
            ProgressAction(ActivityPlanList.Count, 0, "ActivityPlans")
            Dim ActivityPlanSlices As List(Of List(Of IImportLinkedList)) = CreateSubLists(Of IImportLinkedList)(ActivityPlanList, 100)
            For Each NewSlice As List(Of IImportLinkedList) In ActivityPlanSlices
                ' A new collection replaces Parent.ActivityPlanViewModelCollection for each slice,
                ' and UpdateActivityPlansAsync below is called on that collection. The plan view
                ' models reach it only as the owner passed to their constructor.
                Parent.ActivityPlanViewModelCollection = New ActivityPlanViewModelCollection(Nothing, Me, False) With {.ComplexViewModel = False}
                For Each ImportActivityPlan As ImportActivityPlan In NewSlice
                    ' This Try covers building one plan and its year. An exception here is
                    ' reported with the activity plan save label and ends the commit, while the
                    ' server save after the loop is outside it.
                    Try
                        ProgressAction(0, -1, "")

                        ' Plans start at the academic year start, are linked to terms and take
                        ' Parent's ledger code. The ID, description, service type, activity and
                        ' venue come from the import.
                        Dim NewActivityPlan As New ActivityPlanModel With {.ActivityPlan = ImportActivityPlan.ActivityPlan, .ActivityPlanDsc = ImportActivityPlan.ActivityPlanDsc, .ServiceType = ImportActivityPlan.ServiceType, .StartDate = CoreFunctions.AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth), .Activity = ImportActivityPlan.Activity, .LinkedToTerms = True, .LedgerCode = Parent.LedgerCode, .VenueID = ImportActivityPlan.VenueID}
                        ' The plan view model gets its own new year collection, which the year
                        ' view model below uses as its owner.
                        Dim NewActivityPlanViewModel As New ActivityPlanViewModel(Parent.ActivityPlanViewModelCollection, True, NewActivityPlan, Nothing, False) With {.ActivityPlanYearViewModelCollection = New ActivityPlanYearViewModelCollection(Nothing, Me, False) With {.ComplexViewModel = False}}
                        ' The year record is created through the plan model's AddActivityPlanYear.
                        ' It is then given a new ID, the plan's ID and Parent's academic year.
                        Dim NewActivityPlanYearModel As ActivityPlanYearModel = NewActivityPlan.AddActivityPlanYear
                        NewActivityPlanYearModel.ActivityPlanYear = Guid.NewGuid
                        NewActivityPlanYearModel.ActivityPlan = NewActivityPlan.ActivityPlan
                        NewActivityPlanYearModel.AcademicYear = Parent.AcademicYearViewModel.AcademicYear
                        ' The rate is left Nothing, with weekly frequency code W, no discount and
                        ' status C.
                        NewActivityPlanYearModel.ActivityRate = Nothing
                        NewActivityPlanYearModel.Frequency = "W"
                        NewActivityPlanYearModel.Discount = 0
                        NewActivityPlanYearModel.DiscountType = ""
                        NewActivityPlanYearModel.Status = "C"
                        ' The six term session counts are copied from the imported term week
                        ' counts one to one.
                        NewActivityPlanYearModel.Term1Sessions = ImportActivityPlan.Term1Weeks
                        NewActivityPlanYearModel.Term2Sessions = ImportActivityPlan.Term2Weeks
                        NewActivityPlanYearModel.Term3Sessions = ImportActivityPlan.Term3Weeks
                        NewActivityPlanYearModel.Term4Sessions = ImportActivityPlan.Term4Weeks
                        NewActivityPlanYearModel.Term5Sessions = ImportActivityPlan.Term5Weeks
                        NewActivityPlanYearModel.Term6Sessions = ImportActivityPlan.Term6Weeks
                        ' The confirmed date equals the plan's start date, which is the start of
                        ' the academic year.
                        NewActivityPlanYearModel.ConfirmedDate = NewActivityPlan.StartDate
                        ' The year view model is constructed with the plan view model's year
                        ' collection as its owner.
                        Dim NewActivityPlanYearViewModel As New ActivityPlanYearViewModel(NewActivityPlanViewModel.ActivityPlanYearViewModelCollection, True, NewActivityPlanYearModel, Nothing, False)
                    Catch ex As Exception
                        ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedActivitySave_Label", "Commit failed on Activity Plan Save") & " " & ex.Message)
                        Return False
                    End Try
                Next
                ' ProgressAction with (0, 0, caption) is sent before each slice is saved, after
                ' that slice's per-record ticks.
                ProgressAction(0, 0, XperiosLanguage.GetLanguageString("SaveSchedule_Label", "Saving Schedule - Please wait..."))
                ' The slice is saved in one call on the collection. A failed reply ends the commit
                ' before later slices are built.
                Dim ActivityPlanResponse As ServerReplyContext = Await Parent.ActivityPlanViewModelCollection.UpdateActivityPlansAsync
                If Not ActivityPlanResponse.Success Then
                    ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedUpdate_Label", "Commit failed on Update") & " " & ActivityPlanResponse.ErrorContext.Message)
                    Return False
                End If
            Next
        End If

        ' Reached only when every group present in LinkModels was written without a failed reply
        ' or a caught exception.
        Return True
    End Function
End Class
