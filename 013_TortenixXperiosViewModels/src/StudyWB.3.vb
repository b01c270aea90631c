' Resolves one imported study-workbook row against existing server data and against records
' already queued by earlier rows, and fills in the row's linked IDs. It first runs the base
' cross-reference. It then caches gender, default centre and study service type IDs on the shared
' DataImportViewModel, so later rows skip those lookups. For each linked entity it searches the
' matching list in Parent.LinkModels, then queries the server, and only when both miss does it
' create a new Guid and queue a new import record. Blocks run in a fixed order because later
' lookups filter on IDs set by earlier ones, and any failure reports through ErrorAction.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class StudyWB
	Inherits ImportModelBase

	''' <summary>
	''' Returns True only when the row's links are resolved; on a False result ErrorAction has
	''' already received a localized message. New records go into lists shared through
	''' Parent.LinkModels, so a later row in the same batch finds them before querying the server.
	''' For example, two rows naming the same new study produce one ImportStudy.
	''' </summary>
	Public Overrides Async Function CrossRefAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)
		' The base cross-reference runs first, and its failure stops the row before any lookup
		' here.
		If Not Await MyBase.CrossRefAsync(Parent, ErrorAction) Then
			Return False
		End If
		' Gender IDs are cached on Parent, so only the first row of an import runs these lookups;
		' later rows see non-empty Guids and skip them. Each lookup takes the first model matching
		' its description.
		If Parent.MaleGender = Guid.Empty Then
			Dim result As ServerLKModelListReplyContext(Of LKGenderModel) = Await New DataProxy.GenderProxy().GenderLookupAsync("GenderDsc='Male'")
			If Not result.Success Then
				ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & result.ErrorContext.Message)
				Return False
			End If

			' An empty reply is treated as missing reference data, not a server error, and it
			' still fails the row.
			If result.ModelList.Count > 0 Then
				Parent.MaleGender = result.ModelList(0).Gender
			Else
				ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender"))
				Return False
			End If
		End If
		' Same pattern as the male lookup, cached in Parent.FemaleGender.
		If Parent.FemaleGender = Guid.Empty Then
			Dim result As ServerLKModelListReplyContext(Of LKGenderModel) = Await New DataProxy.GenderProxy().GenderLookupAsync("GenderDsc='Female'")
			If Not result.Success Then
				ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & result.ErrorContext.Message)
				Return False
			End If

			If result.ModelList.Count > 0 Then
				Parent.FemaleGender = result.ModelList(0).Gender
			Else
				ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender"))
				Return False
			End If
		End If
		' Same pattern, cached in Parent.RatherNotSayGender.
		If Parent.RatherNotSayGender = Guid.Empty Then
			Dim result As ServerLKModelListReplyContext(Of LKGenderModel) = Await New DataProxy.GenderProxy().GenderLookupAsync("GenderDsc='Rather not Say'")
			If Not result.Success Then
				ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & result.ErrorContext.Message)
				Return False
			End If

			If result.ModelList.Count > 0 Then
				Parent.RatherNotSayGender = result.ModelList(0).Gender
			Else
				ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender"))
				Return False
			End If
		End If
		' Same pattern, cached in Parent.Transgender.
		If Parent.Transgender = Guid.Empty Then
			Dim result As ServerLKModelListReplyContext(Of LKGenderModel) = Await New DataProxy.GenderProxy().GenderLookupAsync("GenderDsc='Transgender'")
			If Not result.Success Then
				ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & result.ErrorContext.Message)
				Return False
			End If

			If result.ModelList.Count > 0 Then
				Parent.Transgender = result.ModelList(0).Gender
			Else
				ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender"))
				Return False
			End If
		End If
		' Only rows with a blank centre name fall back to the default centre. The default is the
		' first centre returned by an unfiltered lookup and is cached on Parent. If no centre
		' exists at all, the row fails, because studies cannot be imported without one.
		If Me.CentreName = "" Then
			If Parent.DefaultCentreID = Guid.Empty Then
				Dim result As ServerLKModelListReplyContext(Of LKCentreModel) = Await New DataProxy.CentreProxy().CentreLookupAsync("")
				If Not result.Success Then
					ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & result.ErrorContext.Message)
					Return False
				End If

				If result.ModelList.Count > 0 Then
					Parent.DefaultCentreID = result.ModelList(0).CentreID
					Me.CentreID = Parent.DefaultCentreID
				Else
					ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("DefineCentreError_Label", "You must first define a Centre before importing Studies"))
					Return False
				End If
			Else
				Me.CentreID = Parent.DefaultCentreID
			End If
		End If

		' The study service type is resolved once per import. The first service type whose
		' category is Study is used. If none exists, one is built with empty terms, zero booking
		' type and zero open days and saved through the same proxy. ServiceTypeAdded records
		' whether it was created here rather than found.
		If Parent.StudyServiceType = Guid.Empty Then
			Dim stP As New DataProxy.ServiceTypeProxy()
			Dim result As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await stP.ServiceTypeLookupAsync("")
			If Not result.Success Then
				ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & result.ErrorContext.Message)
				Return False
			End If

			Dim st As LKServiceTypeModel = result.ModelList.FirstOrDefault(Function(ctx) ctx.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Study)

			If st IsNot Nothing Then
				Parent.StudyServiceType = st.ServiceType
				Me.ServiceTypeAdded = False
				Me.ServiceTypeID = st.ServiceType
			Else
				Me.ServiceTypeAdded = True
				Me.ServiceTypeID = Guid.NewGuid
				' Parent is set before the save so that later rows reuse this Guid without another
				' lookup.
				Parent.StudyServiceType = Me.ServiceTypeID
				Dim stM As New ServiceTypeModel() With {.ServiceType = Me.ServiceTypeID, .ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Study, .ServiceTypeDsc = XperiosLanguage.GetLanguageString("StudyST_Label", "Study Service Type"),
														.TermsAndConditions = "", .TermsAndConditionsURL = "",
														.FromEmail = "support@vendor.example", .ReplyEmail = "support@vendor.example",
														.EnquiryTelNo = "",
														.OfferDiscountCodes = False,
														.InviteOpenPeriodText = "",
														.BookingType = 0,
														.DelegateType1 = "", .DelegateType2 = "", .DelegateType3 = "", .DelegateType4 = "",
														.ServiceTypeFullDsc = "", .DaysOffersOpen = 0, .DaysInvitesOpen = 0}
				Dim addST As ServerReplyContext = Await stP.UpdateServiceTypeModelAsync(stM)
				If Not addST.Success Then
					ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CRFailedST_Label", "Cross ref failed at service type") & " " & addST.ErrorContext.Message)
				End If
			End If
		Else
			' Once the service type is cached, later rows take it from Parent with no server call.
			Me.ServiceTypeID = Parent.StudyServiceType
		End If

		Try
			' Each local list is the shared queue of pending import records for one entity, held
			' in Parent.LinkModels. Any list that is missing is created and registered before use,
			' so every block below can search and append without null checks, and records added
			' here are visible to the next row.
			Dim Study As List(Of IImportLinkedList) = Nothing
			Dim StudyMember As List(Of IImportLinkedList) = Nothing
			Dim StudyItem As List(Of IImportLinkedList) = Nothing
			Dim Pupil As List(Of IImportLinkedList) = Nothing
			Dim Parents As List(Of IImportLinkedList) = Nothing
			Dim Debtor As List(Of IImportLinkedList) = Nothing
			Dim Relationship As List(Of IImportLinkedList) = Nothing
			Dim Invoices As List(Of IImportLinkedList) = Nothing
			Dim Bursaries As List(Of IImportLinkedList) = New List(Of IImportLinkedList)
			Dim ActivityPlan As List(Of IImportLinkedList) = Nothing
			Dim Activity As List(Of IImportLinkedList) = Nothing
			Dim Centre As List(Of IImportLinkedList) = Nothing
			Dim ContactCategoryNo As Integer

			' The dictionary key, not the local variable name, identifies each list. For example,
			' Parents is stored under "Parent" and Relationship under "RelationshipType".
			If Parent.LinkModels.ContainsKey("Study") Then
				Study = Parent.LinkModels.Item("Study")
			Else
				Study = New List(Of IImportLinkedList)
				Parent.LinkModels.Add("Study", Study)
			End If
			If Parent.LinkModels.ContainsKey("StudyMember") Then
				StudyMember = Parent.LinkModels.Item("StudyMember")
			Else
				StudyMember = New List(Of IImportLinkedList)
				Parent.LinkModels.Add("StudyMember", StudyMember)
			End If
			If Parent.LinkModels.ContainsKey("StudyItem") Then
				StudyItem = Parent.LinkModels.Item("StudyItem")
			Else
				StudyItem = New List(Of IImportLinkedList)
				Parent.LinkModels.Add("StudyItem", StudyItem)
			End If
			If Parent.LinkModels.ContainsKey("Pupil") Then
				Pupil = Parent.LinkModels.Item("Pupil")
			Else
				Pupil = New List(Of IImportLinkedList)
				Parent.LinkModels.Add("Pupil", Pupil)
			End If
			If Parent.LinkModels.ContainsKey("Parent") Then
				Parents = Parent.LinkModels.Item("Parent")
			Else
				Parents = New List(Of IImportLinkedList)
				Parent.LinkModels.Add("Parent", Parents)
			End If
			If Parent.LinkModels.ContainsKey("Debtor") Then
				Debtor = Parent.LinkModels.Item("Debtor")
			Else
				Debtor = New List(Of IImportLinkedList)
				Parent.LinkModels.Add("Debtor", Debtor)
			End If
			If Parent.LinkModels.ContainsKey("RelationshipType") Then
				Relationship = Parent.LinkModels.Item("RelationshipType")
			Else
				Relationship = New List(Of IImportLinkedList)
				Parent.LinkModels.Add("RelationshipType", Relationship)
			End If
			If Parent.LinkModels.ContainsKey("Invoice") Then
				Invoices = Parent.LinkModels.Item("Invoice")
			Else
				Invoices = New List(Of IImportLinkedList)
				Parent.LinkModels.Add("Invoice", Invoices)
			End If

			If Parent.LinkModels.ContainsKey("Bursary") Then
				Bursaries = Parent.LinkModels.Item("Bursary")
			Else
				Bursaries = New List(Of IImportLinkedList)
				Parent.LinkModels.Add("Bursary", Bursaries)
			End If

			If Parent.LinkModels.ContainsKey("ActivityPlan") Then
				ActivityPlan = Parent.LinkModels.Item("ActivityPlan")
			Else
				ActivityPlan = New List(Of IImportLinkedList)
				Parent.LinkModels.Add("ActivityPlan", ActivityPlan)
			End If
			If Parent.LinkModels.ContainsKey("Activity") Then
				Activity = Parent.LinkModels.Item("Activity")
			Else
				Activity = New List(Of IImportLinkedList)
				Parent.LinkModels.Add("Activity", Activity)
			End If
			If Parent.LinkModels.ContainsKey("Centre") Then
				Centre = Parent.LinkModels.Item("Centre")
			Else
				Centre = New List(Of IImportLinkedList)
				Parent.LinkModels.Add("Centre", Centre)
			End If

			' A named centre is matched in the pending centres, then on the server by ContactName.
			' A pending ImportCentre is created only when both searches miss. Single quotes are
			' doubled so that the name stays inside the quoted filter literal; for example, A'B
			' becomes A''B.
			If Me.CentreName <> "" Then
				Dim CentreEx As ImportCentre = Centre.Where(Function(ctx) CType(ctx, ImportCentre).CentreID = Me.CentreID).FirstOrDefault
				If CentreEx IsNot Nothing Then
					Me.CentreID = CentreEx.CentreID
				Else
					Dim result As ServerLKModelListReplyContext(Of LKCentreModel) = Await New DataProxy.CentreProxy().CentreLookupAsync($"ContactName='{Replace(Me.CentreName, "'", "''")}'")
					If Not result.Success Then
						ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & result.ErrorContext.Message)
						Return False
					End If

					If result.ModelList.Count > 0 Then
						Me.CentreID = result.ModelList(0).CentreID
					End If
				End If
				' An empty CentreID here means neither source knew the centre. The new ID is
				' written back to the row, and the activity plan lookup and any new plan use it as
				' their venue.
				If Me.CentreID = Guid.Empty Then
					Me.CentreID = Guid.NewGuid()
					Dim ctr As New ImportCentre() With {.CentreID = Me.CentreID, .CentreName = Me.CentreName}
					Centre.Add(ctr)
				End If
			End If

			Try
				' Studies are matched by StudyDsc, both in the batch and on the server. The
				' StudyCode stored is the one from the first row that creates the study.
				Dim study1 As ImportStudy = Study.Where(Function(ctx) CType(ctx, ImportStudy).StudyDsc = Me.StudyName).FirstOrDefault

				If study1 IsNot Nothing Then
					Me.StudyID = study1.StudyID
				Else
					Dim result As ServerLKModelListReplyContext(Of LKStudyModel) = Await New DataProxy.StudyProxy().StudyLookupAsync($"StudyDsc='{Replace(Me.StudyName, "'", "''")}'")
					If Not result.Success Then
						ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CRFailedStudy_Label", "Cross ref failed at study") & " " & result.ErrorContext.Message)
						Return False
					End If

					If result.ModelList.Count > 0 Then
						Me.StudyID = result.ModelList(0).Study
					End If
					' A StudyID that is still empty marks a new study. The queued record lets
					' later rows with the same name match it without a server call.
					If Me.StudyID = Guid.Empty Then
						Me.StudyID = Guid.NewGuid
						Dim Study2 As New ImportStudy() With {.StudyID = Me.StudyID, .StudyDsc = Me.StudyName, .StudyCode = Me.StudyCode}
						Study.Add(Study2)
					End If
				End If
			Catch ex As Exception
				ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CRFailedStudy_Label", "Cross ref failed at study") & " " & ex.Message)
				Return False
			End Try

			Try
				' Study items in the batch are matched by description alone. The server lookup
				' also filters on the resolved StudyID, so the study block must run first.
				Dim sItem As ImportStudyItem = StudyItem.Where(Function(ctx) CType(ctx, ImportStudyItem).StudyItemDsc = Me.StudyItemDsc).FirstOrDefault

				If sItem IsNot Nothing Then
					Me.StudyItemID = sItem.StudyItemID
				Else
					Dim result As ServerLKModelListReplyContext(Of LKStudyItemModel) = Await New DataProxy.StudyItemProxy().StudyItemLookupAsync($"StudyItemDsc='{Replace(Me.StudyItemDsc, "'", "''")}' and Study='{Me.StudyID.ToString}'")
					If Not result.Success Then
						ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & result.ErrorContext.Message)
						Return False
					End If

					If result.ModelList.Count > 0 Then
						Me.StudyItemID = result.ModelList(0).ID
					End If
					' Cost, item type and ledger code are taken from whichever row first creates
					' the item.
					If Me.StudyItemID = Guid.Empty Then
						Me.StudyItemID = Guid.NewGuid
						Dim sItmE As New ImportStudyItem() With {.StudyItemID = Me.StudyItemID, .StudyItemDsc = Me.StudyItemDsc, .StudyID = Me.StudyID, .StudyItemType = Me.StudyItemType,
																	.Cost = Me.Cost, .LedgerCode = Me.LedgerCodeID}
						StudyItem.Add(sItmE)
					End If
				End If
			Catch ex As Exception
				ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CRFailedStudyItem_Label", "Cross ref failed at study item") & " " & ex.Message)
				Return False
			End Try

			' Pending activities are matched by the row's ActivityID, and server activities by
			' ActivityDsc. A row with an empty ActivityID therefore finds no pending match and
			' goes to the server by description.
			Dim act As ImportActivity = Activity.Where(Function(ctx) CType(ctx, ImportActivity).Activity = Me.ActivityID).FirstOrDefault
			If act IsNot Nothing Then
				Me.ActivityID = act.Activity
			Else
				Dim result As ServerLKModelListReplyContext(Of LKActivityModel) = Await New DataProxy.ActivityProxy().ActivityLookupAsync($"ActivityDsc='{Replace(Me.ActivityDsc, "'", "''")}'")
				If Not result.Success Then
					ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & result.ErrorContext.Message)
					Return False
				End If

				If result.ModelList.Count > 0 Then
					Me.ActivityID = result.ModelList(0).Activity
				End If
			End If
			' An activity is created only when both searches leave ActivityID empty. Its ID feeds
			' the activity plan created below.
			If Me.ActivityID = Guid.Empty Then
				Me.ActivityID = Guid.NewGuid
				Dim act2 As New ImportActivity() With {.Activity = Me.ActivityID, .ActivityDsc = Me.ActivityDsc}
				Activity.Add(act2)
			End If

			' The server lookup is scoped to the resolved centre through VenueID, so a plan with
			' the same description at another centre does not match. A server match is kept only
			' when it also has a plan-year row for the import's academic year; otherwise
			' ActivityPlan is reset to empty and a new plan is queued.
			Dim plan As ImportActivityPlan = ActivityPlan.Where(Function(ctx) CType(ctx, ImportActivityPlan).ActivityPlan = Me.ActivityPlan).FirstOrDefault
			If plan IsNot Nothing Then
				Me.ActivityPlan = plan.ActivityPlan
			Else
				Using ap1P As New DataProxy.ActivityPlanProxy
					Dim result As ServerLKModelListReplyContext(Of LKActivityPlanModel) = Await ap1P.ActivityPlanLookupAsync($"VenueID='{Me.CentreID.ToString}' and ActivityPlanDsc='{Replace(Me.ActivityPlanDsc, "'", "''")}'")
					If Not result.Success Then
						ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & result.ErrorContext.Message)
						Return False
					End If

					If result.ModelList.Count > 0 Then
						Me.ActivityPlan = result.ModelList(0).ActivityPlan
						Using apy As New DataProxy.ActivityPlanYearProxy()
							Dim result2 As ServerLKModelListReplyContext(Of LKActivityPlanYearModel) = Await apy.ActivityPlanYearLookupByActivityPlanActivityPlanYearAsync(Me.ActivityPlan, Parent.AcademicYearViewModel.AcademicYear)
							If Not result2.Success Then
								ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & result2.ErrorContext.Message)
								Return False
							End If
							If result2.ModelList.Count = 0 Then
								Me.ActivityPlan = Guid.Empty
							End If
						End Using
					End If
				End Using
			End If
			If Me.ActivityPlan = Guid.Empty Then
				Me.ActivityPlan = Guid.NewGuid
				' A new plan uses charge basis "P" and copies the day, the six term-week counts,
				' the teacher, the duration, the service type and the venue from this row, so the
				' activity, centre and service type must already be resolved.
				Dim n As New ImportActivityPlan() With {.ActivityPlan = Me.ActivityPlan, .ActivityPlanDsc = Me.ActivityPlanDsc, .Activity = Me.ActivityID, .DayNo = Me.Day,
																			.ChargeBasis = "P",
																			.Term1Weeks = Me.Term1Weeks, .Term2Weeks = Me.Term2Weeks, .Term3Weeks = Me.Term3Weeks, .Term4Weeks = Me.Term4Weeks, .Term5Weeks = Me.Term5Weeks, .Term6Weeks = Me.Term6Weeks,
																			.TeacherID = Me.TeacherID, .Duration = Me.Duration, .ContactCategory = ContactCategoryNo, .ServiceType = Me.ServiceTypeID, .VenueID = Me.CentreID, .VenueName = Me.CentreName}
				' This reads as (Time Is Nothing) = False, so StartTime is set only when the row
				' supplies a time.
				If Me.Time Is Nothing = False Then
					n.StartTime = Me.Time.Value
				End If

				ActivityPlan.Add(n)
			End If

			Try
				' Relationship types are matched by description, both in the batch and on the
				' server, and are created when neither search finds one. The resulting ID is
				' stored on any new pupil below.
				Dim Rel As ImportRelationshipType = Relationship.Where(Function(ctx) CType(ctx, ImportRelationshipType).RelationshipTypeDsc = Me.Relationship).FirstOrDefault
				If Rel IsNot Nothing Then
					Me.RelationshipType = Rel.RelationshipType
				Else
					Dim result As ServerLKModelListReplyContext(Of LKRelationshipTypeModel) = Await New DataProxy.RelationshipTypeProxy().RelationshipTypeLookupAsync($"RelationshipTypeDsc='{Replace(Me.Relationship, "'", "''")}'")
					If Not result.Success Then
						ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CRFailedRelationship_Label", "Cross Ref failed on Relationship lookup") & " " & result.ErrorContext.Message)
						Return False
					End If

					If result.ModelList.Count > 0 Then
						Me.RelationshipType = result.ModelList(0).RelationshipType
					End If
				End If

				If Me.RelationshipType = Guid.Empty Then
					Me.RelationshipType = Guid.NewGuid
					Dim rel1 As New ImportRelationshipType() With {.RelationshipType = Me.RelationshipType, .RelationshipTypeDsc = Me.Relationship}
					Relationship.Add(rel1)
				End If

				' Pending parents are matched by ParentID. On the server,
				' SelectLookupMatchingIndividualAsync matches on title, names, first address line,
				' email and phone numbers, and the first returned Guid is taken. A new parent
				' copies the full contact and address details from this row.
				Dim pa As ImportParent = Parents.Where(Function(ctx) CType(ctx, ImportParent).ParentID = Me.ParentID).FirstOrDefault
				If pa IsNot Nothing Then
					Me.ParentID = pa.ParentID
				Else
					Dim result As ServerObjectListReplyContext(Of Guid) = Await New DataProxy.ContactProxy().SelectLookupMatchingIndividualAsync(Me.ParentTitle, Me.ParentFirstName, Me.ParentLastName, &H102, Me.AddressLine1, Me.PrivateEmail, Me.LandLine, Me.Mobile)
					If Not result.Success Then
						ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & result.ErrorContext.Message)
						Return False
					End If

					If result.ObjectList.Count > 0 Then
						Me.ParentID = result.ObjectList(0)
					End If
				End If
				If Me.ParentID = Guid.Empty Then
					Me.ParentID = Guid.NewGuid
					Dim par As New ImportParent() With {.ParentID = Me.ParentID, .Relationship = Me.Relationship, .Title = Me.ParentTitle, .FirstName = Me.ParentFirstName, .LastName = Me.ParentLastName,
														.PrivateEmail = Me.PrivateEmail, .AddressLine1 = Me.AddressLine1, .AddressLine2 = Me.AddressLine2, .Town = Me.Town, .County = Me.County, .PostCode = Me.PostCode,
														.LandLine = Me.LandLine, .Mobile = Me.Mobile}
					Parents.Add(par)
				End If
			Catch ex As Exception
				ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CRFailedParent_Label", "Cross Ref failed at Parent") & " " & ex.Message)
				Return False
			End Try

			Try
				Dim deb As ImportDebtor = Debtor.Where(Function(ctx) CType(ctx, ImportDebtor).Debtor = Me.DebtorID).FirstOrDefault
				If deb IsNot Nothing Then
					Me.DebtorID = deb.Debtor
				Else
					' The server debtor lookup is keyed on the parent's ID, so the parent block
					' must run first.
					Dim result As ServerLKModelListReplyContext(Of LKDebtorModel) = Await New DataProxy.DebtorProxy().DebtorLookupByDebtorAsync(Me.ParentID)
					If Not result.Success Then
						ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & result.ErrorContext.Message)
						Return False
					End If

					If result.ModelList.Count > 0 Then
						Me.DebtorID = result.ModelList(0).Debtor
					End If
				End If

				' When no debtor exists, the new debtor reuses the parent's Guid, so a parent and
				' its debtor share one ID. AccountNo comes from this row.
				If Me.DebtorID = Guid.Empty Then
					Me.DebtorID = Me.ParentID
					Dim deb1 As New ImportDebtor() With {.Debtor = Me.DebtorID, .AccountNo = Me.AccountNo}
					Debtor.Add(deb1)
				End If
			Catch ex As Exception
				ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CRFailedDebtor_Label", "Cross Ref failed at Debtor") & " " & ex.Message)
				Return False
			End Try

			Try
				' Pupils are matched in the batch by PupilID and on the server by PupilNo. A new
				' pupil is linked to the ParentID and RelationshipType resolved above.
				Dim p As ImportPupil = Pupil.Where(Function(ctx) CType(ctx, ImportPupil).PupilID = Me.PupilID).FirstOrDefault
				If p IsNot Nothing Then
					Me.PupilID = p.PupilID
				Else
					Dim result As ServerLKModelListReplyContext(Of LKPupilModel) = Await New DataProxy.PupilProxy().PupilLookupByPupilNoAsync(Me.PupilNo)
					If Not result.Success Then
						ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & result.ErrorContext.Message)
						Return False
					End If

					If result.ModelList.Count > 0 Then
						Me.PupilID = result.ModelList(0).PupilID
					End If
				End If
				If Me.PupilID = Guid.Empty Then
					Me.PupilID = Guid.NewGuid
					Dim pu As New ImportPupil() With {.PupilID = Me.PupilID, .PupilNo = Me.PupilNo, .FirstName = Me.FirstName, .LastName = Me.LastName,
														.Gender = Me.Gender, .FSM = Me.FSM, .SEND = Me.SEN, .Adult = Me.Adult, .Mature = Me.Mature, .DOB = Me.DOB,
														.DietaryNeeds = Me.DietaryNeeds, .MedicalNotes = Me.MedicalNotes, .SchoolDFENumber = Me.SchoolDFENumber,
														.PupilSchoolID = Me.PupilSchoolID, .ParentID = Me.ParentID, .RelationshipType = Me.RelationshipType}
					Pupil.Add(pu)
				End If
			Catch ex As Exception
				ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CRFailedPupil_Label", "Cross Ref failed at Pupil") & " " & ex.Message)
				Return False
			End Try

			' Up to two bursary names are resolved in order, and each bidList entry lines up with
			' the name at the same position in bList. When only Bursary2Name is filled, its ID is
			' at index 0. For example, names "" and "X" give bList = ["X"] and Bursary2ID =
			' bidList(0).
			If Me.Bursary1Name <> "" Or Me.Bursary2Name <> "" Then
				Dim bList As New List(Of String)
				Dim bidList As New List(Of Guid)
				If Me.Bursary1Name <> "" Then
					bList.Add(Me.Bursary1Name)
				End If
				If Me.Bursary2Name <> "" Then
					bList.Add(Me.Bursary2Name)
				End If
				Try
					For Each bNm In bList
						Dim br As ImportBursary = Bursaries.Where(Function(ctx) CType(ctx, ImportBursary).BursaryDsc = bNm).FirstOrDefault
						If br IsNot Nothing Then
							bidList.Add(br.BursaryID)
						Else
							' An unknown bursary gets a new Guid and a queued ImportBursary, so a
							' later row naming it finds it in Bursaries.
							Dim result As ServerLKModelListReplyContext(Of LKBursaryModel) = Await New DataProxy.BursaryProxy().BursaryLookupAsync($"BursaryDsc='{Replace(bNm, "'", "''")}'")
							If Not result.Success Then
								ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CRFailedBursary_Label", "Cross ref failed at bursary") & " " & result.ErrorContext.Message)
								Return False
							End If

							If result.ModelList.Count > 0 Then
								bidList.Add(result.ModelList(0).Bursary)
							Else
								Dim id As Guid = Guid.NewGuid
								bidList.Add(id)
								Dim n As New ImportBursary() With {.BursaryID = id, .BursaryDsc = bNm}
								Bursaries.Add(n)
							End If
						End If
					Next
					If Me.Bursary1Name <> "" Then
						Me.Bursary1ID = bidList(0)
					End If
					If Me.Bursary2Name <> "" Then
						If Me.Bursary1Name = "" Then
							Me.Bursary2ID = bidList(0)
						Else
							Me.Bursary2ID = bidList(1)
						End If
					End If
				Catch ex As Exception
					ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CRFailedBursary_Label", "Cross ref failed at bursary") & " " & ex.Message)
				End Try
			End If

			Try
				' Study membership is keyed by the StudyID and PupilID pair. If the pupil is
				' already in the study in this batch, the existing member and invoice are reused,
				' and this row's Cost is added to both invoice totals. For example, a first row
				' with Cost 40 and bursaries 10 starts at GoodsValue 30 and TransValue 40; a
				' second row with Cost 25 makes them 55 and 65.
				Dim st As ImportStudyMember = StudyMember.Where(Function(ctx) CType(ctx, ImportStudyMember).StudyID = Me.StudyID AndAlso CType(ctx, ImportStudyMember).PupilID = Me.PupilID).FirstOrDefault
				If st IsNot Nothing Then
					Me.StudyMemberID = st.StudyMemberID
					Me.InvoiceTransID = st.InvoiceTransID

					Dim Inv = Invoices.Where(Function(ctx) CType(ctx, ImportInvoice).TransID = Me.InvoiceTransID).FirstOrDefault
					CType(Inv, ImportInvoice).TransValue += Me.Cost
					CType(Inv, ImportInvoice).GoodsValue += Me.Cost

				Else
					Dim result As ServerLKModelListReplyContext(Of LKStudyMemberModel) = Await New DataProxy.StudyMemberProxy().StudyMemberLookupAsync($"tblStudyMember.Study='{Me.StudyID.ToString}' and PupilID='{Me.PupilID.ToString}'")
					If Not result.Success Then
						ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CRFailedStudyMember_Label", "Cross ref failed at study member") & " " & result.ErrorContext.Message)
						Return False
					End If

					If result.ModelList.Count > 0 Then
						Me.StudyMemberID = result.ModelList(0).StudyMember
						Me.InvoiceTransID = CType(result.ModelList(0), LKPupilActivityModel).InvoiceTransID.Value
					End If

					' A new membership gets fresh member and invoice Guids, and the member record
					' carries the invoice ID so that later rows can find the invoice. The invoice
					' has type 1 and status "N" and is dated to the start of the academic year,
					' computed from the year number and the configured start month.
					If Me.StudyMemberID = Guid.Empty Then
						Me.StudyMemberID = Guid.NewGuid()
						Me.InvoiceTransID = Guid.NewGuid()

						Dim m As New ImportStudyMember() With {.StudyMemberID = Me.StudyMemberID, .StudyID = Me.StudyID, .PupilID = Me.PupilID, .DebtorID = Me.DebtorID, .InvoiceTransID = Me.InvoiceTransID}
						StudyMember.Add(m)

						' GoodsValue is net of bursaries and discount, while TransValue is the
						' gross Cost. For example, Cost 100, bursaries 20 and 10 and discount 5
						' give GoodsValue 65 and TransValue 100.
						Dim newInv As New ImportInvoice() With {.TransID = Me.InvoiceTransID, .InvoiceHeading = Me.StudyName, .AcademicYear = Parent.AcademicYearViewModel.AcademicYear,
															.Debtor = Me.DebtorID, .InvoiceType = 1, .Status = "N", .TransDate = CoreFunctions.AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth),
															.GoodsValue = Me.Cost - (Me.Bursary1Amt + Me.Bursary2Amt + Me.DiscountAmt),
															.OutstandingBalance = Me.OutstandingBalance,
															.Bursary1ID = Me.Bursary1ID, .Bursary2ID = Me.Bursary2ID, .Bursary1Amt = Me.Bursary1Amt, .Bursary2Amt = Me.Bursary2Amt, .DiscountDsc = Me.DiscountDsc, .DiscountAmt = Me.DiscountAmt,
															.TransValue = Me.Cost}
						Invoices.Add(newInv)
					End If
				End If
			Catch ex As Exception
				ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CRFailedStudyMember_Label", "Cross ref failed at study member") & " " & ex.Message)
				Return False
			End Try

			' Reaching this point means every block resolved or queued its link for this row.
			Return True

		Catch ex As Exception
			ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & ex.Message)
			Return False
		End Try
	End Function

End Class
