' Walks the child collections of one entity and hands each child to an EntitiesChildIterator, with
' one shared Traverse method per entity type in this part of the partial class. Every method
' follows one pattern: for each navigation collection it skips a Nothing collection, then loops
' over the items and calls visitor.Visit on each in the listed order. None of these methods call
' one another or recurse on their own, so the walk goes one level below the given entity; any
' deeper descent is up to what Visit does with each child. Entities with no child collections get
' an empty method, so callers can still dispatch to a Traverse method for every type.
Imports System.Runtime.CompilerServices
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.ServiceModel.Channels
Imports Tortenix.DataObject.Data
Imports MODULAR = Tortenix.DataObject.Models
Imports MANAGER = Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

#Region "Visitors"

	''' <summary>
	''' Visits every child collection of a contact, one collection after another, in the fixed order
	''' below. Each collection is checked for Nothing by itself, so a contact whose related sets
	''' were never loaded is skipped collection by collection without any error. An empty but
	''' non-Nothing collection simply makes no Visit calls.
	''' </summary>
	Public Shared Sub TraversetblContact(ByVal entity As tblContact, ByVal visitor As EntitiesChildIterator)
		' now do the related entities
		If Not entity.tblActivityPlanByCustomerContactID Is Nothing Then
			For Each childItem As tblActivityPlan In entity.tblActivityPlanByCustomerContactID
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblActivityPlanByVenueContactID Is Nothing Then
			For Each childItem As tblActivityPlan In entity.tblActivityPlanByVenueContactID
				visitor.Visit(childItem)
			Next
		End If
		' Each For Each declares its element type, so the Visit call gets that static type. If an
		' element could not be converted to that type, VB would raise an InvalidCastException and
		' stop the walk partway through.
		If Not entity.tblCalendarExcludeDates Is Nothing Then
			For Each childItem As tblCalendarExcludeDate In entity.tblCalendarExcludeDates
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblCentreByManager Is Nothing Then
			For Each childItem As tblCentre In entity.tblCentreByManager
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblCommitteeMeetingAttendees Is Nothing Then
			For Each childItem As tblCommitteeMeetingAttendee In entity.tblCommitteeMeetingAttendees
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblCommitteeMembers Is Nothing Then
			For Each childItem As tblCommitteeMember In entity.tblCommitteeMembers
				visitor.Visit(childItem)
			Next
		End If
		' Contact activities are walked twice: once as the contact and once as the recipient. An
		' activity whose ContactID and Recipient are both this contact is visited twice, once from
		' each loop.
		If Not entity.tblContactActivityByContactID Is Nothing Then
			For Each childItem As tblContactActivity In entity.tblContactActivityByContactID
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblContactActivityByRecipient Is Nothing Then
			For Each childItem As tblContactActivity In entity.tblContactActivityByRecipient
				visitor.Visit(childItem)
			Next
		End If
		' Associations are walked from both ends, parent and child. A contact associated with
		' itself would have that association visited once from each side.
		If Not entity.tblContactAssociationByParentContactID Is Nothing Then
			For Each childItem As tblContactAssociation In entity.tblContactAssociationByParentContactID
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblContactAssociationByChildContactID Is Nothing Then
			For Each childItem As tblContactAssociation In entity.tblContactAssociationByChildContactID
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblContactDocuments Is Nothing Then
			For Each childItem As tblContactDocument In entity.tblContactDocuments
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblContactListMembers Is Nothing Then
			For Each childItem As tblContactListMember In entity.tblContactListMembers
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblContactPublishProfiles Is Nothing Then
			For Each childItem As tblContactPublishProfile In entity.tblContactPublishProfiles
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblDiaryEventActivities Is Nothing Then
			For Each childItem As tblDiaryEventActivity In entity.tblDiaryEventActivities
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblDiaryTeachers Is Nothing Then
			For Each childItem As tblDiaryTeacher In entity.tblDiaryTeachers
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblDiaryPupils Is Nothing Then
			For Each childItem As tblDiaryPupil In entity.tblDiaryPupils
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblDiaryUsers Is Nothing Then
			For Each childItem As tblDiaryUser In entity.tblDiaryUsers
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblEventGroupBookings Is Nothing Then
			For Each childItem As tblEventGroupBooking In entity.tblEventGroupBookings
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblEventSchedules Is Nothing Then
			For Each childItem As tblEventSchedule In entity.tblEventSchedules
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblOnlineTuitionLines Is Nothing Then
			For Each childItem As tblOnlineTuitionLine In entity.tblOnlineTuitionLines
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblOpportunityByContactID Is Nothing Then
			For Each childItem As tblOpportunity In entity.tblOpportunityByContactID
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblOpportunityByAccountID Is Nothing Then
			For Each childItem As tblOpportunity In entity.tblOpportunityByAccountID
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblProspectus Is Nothing Then
			For Each childItem As tblProspectu In entity.tblProspectus
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblPupilApplications Is Nothing Then
			For Each childItem As tblPupilApplication In entity.tblPupilApplications
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblPupilProvisions Is Nothing Then
			For Each childItem As tblPupilProvision In entity.tblPupilProvisions
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblResourceApplications Is Nothing Then
			For Each childItem As tblResourceApplication In entity.tblResourceApplications
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblResourceHireLoans Is Nothing Then
			For Each childItem As tblResourceHireLoan In entity.tblResourceHireLoans
				visitor.Visit(childItem)
			Next
		End If
		' Schools refer to a contact through three independent slots: primary, secondary and
		' third. Each slot is looped separately, so a contact filling two slots of the same school
		' leads to two visits of that school.
		If Not entity.tblSchoolByPrimaryContactID Is Nothing Then
			For Each childItem As tblSchool In entity.tblSchoolByPrimaryContactID
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblSchoolBySecondaryContactID Is Nothing Then
			For Each childItem As tblSchool In entity.tblSchoolBySecondaryContactID
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblSchoolByThirdContactID Is Nothing Then
			For Each childItem As tblSchool In entity.tblSchoolByThirdContactID
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblSMSLogs Is Nothing Then
			For Each childItem As tblSMSLog In entity.tblSMSLogs
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblVenueRooms Is Nothing Then
			For Each childItem As tblVenueRoom In entity.tblVenueRooms
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblPupilWaitingLists Is Nothing Then
			For Each childItem As tblPupilWaitingList In entity.tblPupilWaitingLists
				visitor.Visit(childItem)
			Next
		End If
		' Debtors follow the same three-slot pattern as schools, with no de-duplication across the
		' primary, secondary and third loops.
		If Not entity.tblDebtorByPrimaryContactID Is Nothing Then
			For Each childItem As tblDebtor In entity.tblDebtorByPrimaryContactID
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblDebtorBySecondaryContactID Is Nothing Then
			For Each childItem As tblDebtor In entity.tblDebtorBySecondaryContactID
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblDebtorByThirdContactID Is Nothing Then
			For Each childItem As tblDebtor In entity.tblDebtorByThirdContactID
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblOnlineApplicationLines Is Nothing Then
			For Each childItem As tblOnlineApplicationLine In entity.tblOnlineApplicationLines
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblTeacherPayClaims Is Nothing Then
			For Each childItem As tblTeacherPayClaim In entity.tblTeacherPayClaims
				visitor.Visit(childItem)
			Next
		End If
		' Publish errors come last. A visitor that stops partway, for example by throwing, leaves
		' every collection after the failing one unvisited.
		If Not entity.tblPublishErrors Is Nothing Then
			For Each childItem As tblPublishError In entity.tblPublishErrors
				visitor.Visit(childItem)
			Next
		End If

	End Sub

	''' <summary>
	''' Visits only the attachments of a contact activity. The attachments get no further descent
	''' here; any deeper walk depends on the visitor.
	''' </summary>
	Public Shared Sub TraversetblContactActivity(ByVal entity As tblContactActivity, ByVal visitor As EntitiesChildIterator)
		' now do the related entities
		If Not entity.tblContactActivityAttachments Is Nothing Then
			For Each childItem As tblContactActivityAttachment In entity.tblContactActivityAttachments
				visitor.Visit(childItem)
			Next
		End If

	End Sub

	''' <summary>
	''' Attachments have no child collections to walk, so this is deliberately a no-op.
	''' </summary>
	Public Shared Sub TraversetblContactActivityAttachment(ByVal entity As tblContactActivityAttachment, ByVal visitor As EntitiesChildIterator)
		' now do the related entities

	End Sub

	''' <summary>
	''' No child collections exist for attachment images, so nothing is visited.
	''' </summary>
	Public Shared Sub TraversetblContactActivityAttachmentImage(ByVal entity As tblContactActivityAttachmentImage, ByVal visitor As EntitiesChildIterator)
		' now do the related entities

	End Sub

	''' <summary>
	''' A shared attachment exposes the same attachment collection type as a contact activity. An
	''' attachment linked to both an activity and a shared attachment can therefore be visited from
	''' each parent when both are traversed.
	''' </summary>
	Public Shared Sub TraversetblContactActivitySharedAttachment(ByVal entity As tblContactActivitySharedAttachment, ByVal visitor As EntitiesChildIterator)
		' now do the related entities
		If Not entity.tblContactActivityAttachments Is Nothing Then
			For Each childItem As tblContactActivityAttachment In entity.tblContactActivityAttachments
				visitor.Visit(childItem)
			Next
		End If

	End Sub

	''' <summary>
	''' Associations are leaves here. Walking one does not lead back to either contact.
	''' </summary>
	Public Shared Sub TraversetblContactAssociation(ByVal entity As tblContactAssociation, ByVal visitor As EntitiesChildIterator)
		' now do the related entities

	End Sub

	''' <summary>
	''' Contact categories have no child collections to walk.
	''' </summary>
	Public Shared Sub TraversetblContactCategory(ByVal entity As tblContactCategory, ByVal visitor As EntitiesChildIterator)
		' now do the related entities

	End Sub

	''' <summary>
	''' Contact documents are leaves and produce no visits.
	''' </summary>
	Public Shared Sub TraversetblContactDocument(ByVal entity As tblContactDocument, ByVal visitor As EntitiesChildIterator)
		' now do the related entities

	End Sub

	''' <summary>
	''' Visits the members of a contact list. A member is also reachable from its contact through
	''' that contact's list members, so traversing both the list and the contact reaches the member
	''' twice.
	''' </summary>
	Public Shared Sub TraversetblContactList(ByVal entity As tblContactList, ByVal visitor As EntitiesChildIterator)
		' now do the related entities
		If Not entity.tblContactListMembers Is Nothing Then
			For Each childItem As tblContactListMember In entity.tblContactListMembers
				visitor.Visit(childItem)
			Next
		End If

	End Sub

	''' <summary>
	''' List members are leaves and have nothing below them to visit.
	''' </summary>
	Public Shared Sub TraversetblContactListMember(ByVal entity As tblContactListMember, ByVal visitor As EntitiesChildIterator)
		' now do the related entities

	End Sub

	''' <summary>
	''' Publish profiles have no children, so traversal ends here.
	''' </summary>
	Public Shared Sub TraversetblContactPublishProfile(ByVal entity As tblContactPublishProfile, ByVal visitor As EntitiesChildIterator)
		' now do the related entities

	End Sub

	''' <summary>
	''' Visits each detail line of a contract rate. A Nothing detail collection means no visits at
	''' all.
	''' </summary>
	Public Shared Sub TraversetblContractRate(ByVal entity As tblContractRate, ByVal visitor As EntitiesChildIterator)
		' now do the related entities
		If Not entity.tblContractRateDetails Is Nothing Then
			For Each childItem As tblContractRateDetail In entity.tblContractRateDetails
				visitor.Visit(childItem)
			Next
		End If

	End Sub

	''' <summary>
	''' Rate details are leaves.
	''' </summary>
	Public Shared Sub TraversetblContractRateDetail(ByVal entity As tblContractRateDetail, ByVal visitor As EntitiesChildIterator)
		' now do the related entities

	End Sub

	''' <summary>
	''' Visits the modules of a course. Activity plans are one level further down and are reached
	''' only if the visitor traverses each module in turn.
	''' </summary>
	Public Shared Sub TraversetblCourse(ByVal entity As tblCourse, ByVal visitor As EntitiesChildIterator)
		' now do the related entities
		If Not entity.tblCourseModules Is Nothing Then
			For Each childItem As tblCourseModule In entity.tblCourseModules
				visitor.Visit(childItem)
			Next
		End If

	End Sub

	''' <summary>
	''' Visits the activity plans under a course module. The same plans can also be reached from a
	''' contact, so a walk starting from both a course and a contact can meet one plan several
	''' times.
	''' </summary>
	Public Shared Sub TraversetblCourseModule(ByVal entity As tblCourseModule, ByVal visitor As EntitiesChildIterator)
		' now do the related entities
		If Not entity.tblActivityPlans Is Nothing Then
			For Each childItem As tblActivityPlan In entity.tblActivityPlans
				visitor.Visit(childItem)
			Next
		End If

	End Sub

	''' <summary>
	''' Visits credits first and invoices second, each guarded separately against Nothing.
	''' </summary>
	Public Shared Sub TraversetblCreditor(ByVal entity As tblCreditor, ByVal visitor As EntitiesChildIterator)
		' now do the related entities
		If Not entity.tblCLCredits Is Nothing Then
			For Each childItem As tblCLCredit In entity.tblCLCredits
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblCLInvoices Is Nothing Then
			For Each childItem As tblCLInvoice In entity.tblCLInvoices
				visitor.Visit(childItem)
			Next
		End If

	End Sub

	''' <summary>
	''' Visits credit submissions, journal lines and credits that refer to this credit reason, in
	''' that order. Each of the three collections is independent, and none of them is combined with
	''' another.
	''' </summary>
	Public Shared Sub TraversetblCreditReason(ByVal entity As tblCreditReason, ByVal visitor As EntitiesChildIterator)
		' now do the related entities
		If Not entity.tblDLCreditSubmissions Is Nothing Then
			For Each childItem As tblDLCreditSubmission In entity.tblDLCreditSubmissions
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblJournalLines Is Nothing Then
			For Each childItem As tblJournalLine In entity.tblJournalLines
				visitor.Visit(childItem)
			Next
		End If
		If Not entity.tblDLCredits Is Nothing Then
			For Each childItem As tblDLCredit In entity.tblDLCredits
				visitor.Visit(childItem)
			Next
		End If

	End Sub

	''' <summary>
	''' Credit transfers have no child collections to walk.
	''' </summary>
	Public Shared Sub TraversetblCreditTransfer(ByVal entity As tblCreditTransfer, ByVal visitor As EntitiesChildIterator)
		' now do the related entities

	End Sub

	''' <summary>
	''' Current-user records have no child collections to walk.
	''' </summary>
	Public Shared Sub TraversetblCurrentUser(ByVal entity As tblCurrentUser, ByVal visitor As EntitiesChildIterator)
		' now do the related entities

	End Sub

	''' <summary>
	''' Debit transfers have no child collections, so the visitor is never called.
	''' </summary>
	Public Shared Sub TraversetblDebitTransfer(ByVal entity As tblDebitTransfer, ByVal visitor As EntitiesChildIterator)
		' now do the related entities

	End Sub

#End Region


End Class
End Namespace
