' Backs a list of group-member rows: it supplies header text for each column and loads
' group-member lookup data from the server into GroupMemberViewModel rows. Each column label is
' resolved the same way, first from a user-defined label for the column key and otherwise from the
' language table with an English default. The two async lookup methods open a GroupMemberProxy and
' wrap each returned model in an LKGroupMemberViewModel. They build a row bound to this
' collection, await its data load, and then either make it the current item or refresh the list.
' IncrementUpdateStages reads the pending-change state of the rows in VmList to decide whether the
' root view model's UpdateStages counter moves.
Imports Tortenix.Xperios.Core

Partial Public Class GroupMemberViewModelCollection
    Inherits PupilActivityViewModelCollection

#Region "Constructors"
    ''' <summary>
    ''' The root and parent view models and the dependency flag are passed straight to the base
    ''' constructor; IsDependancyViewModel defaults to True, so callers that omit it get a
    ''' dependency collection.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        ' No state of its own is set up here, so anything this class reads later (VmList,
        ' UseMaster, RootViewModel) must already be prepared by the base construction.
        MyBase.New(RootViewModel, ParentViewModel, IsDependancyViewModel)
    End Sub

#End Region 'Constructors

#Region "Param Classes"

#End Region

#Region "Column Labels"

    ''' <summary>
    ''' Every _ColLabel property below follows this pattern: the column key is tried as a user label
    ''' first, and only when that lookup reports False is the language string for the same key used,
    ''' with the quoted English text as its default.
    ''' </summary>
    Public ReadOnly Property AcceptedDate_ColLabel As String
        Get
            ' lDsc starts initialised so that it is always assigned before UserGetLabelDsc
            ' receives it; when that call reports True, lDsc is returned as the call left it.
            Dim lDsc As String = ""
            ' A False result is the only path to the language table, so a user label for a key
            ' always wins over any translation of it.
            If UserGetLabelDsc("AcceptedDate", lDsc) = False Then
                ' The language key equals the user-label key, so one key string ties a column's
                ' user override and its translation together.
                lDsc = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("ActivityRate", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("AdditionalInformationForm", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationXML_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("AdditionalInformationXML", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property ApplicationDateTime_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("ApplicationDateTime", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("ApplicationRef", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("AuditionApplicant", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApprovedDate_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("AuditionApprovedDate", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("AuditionApprovedDate", "Audition Approved Date")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Booker_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Booker", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return lDsc
        End Get
    End Property

    ''' <summary>
    ''' Bursary1 and Bursary1Amt use separate keys, so an override for the bursary name leaves the
    ''' amount column header unchanged, and the reverse holds too.
    ''' </summary>
    Public ReadOnly Property Bursary1_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Bursary1", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Bursary1Amt", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Bursary2_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Bursary2", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Bursary2Amt", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Debtor", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Discount_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Discount", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("DiscountCodeID", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return lDsc
        End Get
    End Property

    ''' <summary>
    ''' The English default here is "Discount", the same as Discount_ColLabel, so both columns show
    ''' identical headers unless a user label or translation for DiscountDsc differs.
    ''' </summary>
    Public ReadOnly Property DiscountDsc_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("DiscountDsc", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Experience_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Experience", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property FinishDate_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("FinishDate", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return lDsc
        End Get
    End Property

    ''' <summary>
    ''' The key string matches the property name without its _ColLabel suffix, so changing either
    ''' one alone stops the existing user labels and translations for that column from being found.
    ''' </summary>
    Public ReadOnly Property GroupID_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("GroupID", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("GroupMemberID", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property InterestSource_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("InterestSource", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("InviteAuditionApplicant", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("InviteAuditionApplicant", "Invite Audition Applicant")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property InviteAuditionSent_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("InviteAuditionSent", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("InviteAuditionSent", "Invite Audition Sent")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("LeaveReason", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property LeaveReasonInfo_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("LeaveReasonInfo", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property LeaveRequestDate_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("LeaveRequestDate", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("LeaveRequestInfo", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property LeaveRequestNotificationDate_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("LeaveRequestNotificationDate", lDsc) = False Then
                ' Unlike most columns, the default text is not the key split into words: with no
                ' user label or translation, this column is headed just "Notification".
                lDsc = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property MemberNo_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("MemberNo", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("MemberNo", "Member No")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Narrative_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Narrative", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Notes_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Notes", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property OfferDate_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("OfferDate", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Part_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Part", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Part", "Part")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property PartLevel_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("PartLevel", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("PartLevel", "Part Level")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("ProgressedFrom", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedNotification_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("ProgressedNotification", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("PupilID", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Reason_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Reason", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property ShareContactInfo_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("ShareContactInfo", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("ShareContactInfo", "Share Contact Info")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property StartDate_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("StartDate", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Subject_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Subject", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Subsidy", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Tags_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Tags", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return lDsc
        End Get
    End Property

    ''' <summary>
    ''' Each of the six term invoice-line columns has its own key (Term1InvoiceLineID to
    ''' Term6InvoiceLineID), so each can be relabelled or translated on its own.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("TransferedFrom", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_ColLabel As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("VATCode", lDsc) = False Then
                ' The English default is the key itself with no space, so with no override the
                ' header reads "VATCode".
                lDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return lDsc
        End Get
    End Property

#End Region ' Column Labels

#Region "Methods"

    ''' <summary>
    ''' Shadows hides the base member of the same name, so this version runs only when it is called
    ''' through a GroupMemberViewModelCollection reference; a call through a base-typed reference
    ''' reaches the base version instead.
    ''' </summary>
    Shadows Sub IncrementUpdateStages()
        ' When there is no root view model there is no counter to bump, so the method does
        ' nothing.
        If RootViewModel IsNot Nothing Then
            ' Rows with no ItemModelBase are skipped; the rest count when their model is added,
            ' modified or deleted. The From x As clause casts each VmList item to
            ' IPupilActivityViewModel, so an item that does not implement it throws here.
            Dim lMods As Integer = (From x As IPupilActivityViewModel In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted Select x).Count
            ' The counter moves by one however many rows changed: with three modified rows
            ' UpdateStages goes from 4 to 5, and with none it stays at 4.
            If lMods <> 0 Then RootViewModel.UpdateStages += 1
        End If
    End Sub

    ''' <summary>
    ''' Fetches a single group member by ID, returns it as a loaded row and makes that row the
    ''' collection's current item. On failure the reply carries the error and no row.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of GroupMemberViewModel))
        ' The reply object stays unset unless the lookup succeeds, so callers must check the
        ' reply's success state before reading ReplyObject.
        Dim lReplyContext As New ServerObjectReplyContext(Of GroupMemberViewModel)

        ' The Using block disposes the proxy on every path, including the early return after a
        ' failed lookup.
        Using lProxy As New DataProxy.GroupMemberProxy(UseMaster, False)
            ' UseMaster selects which data source the proxy talks to; the second constructor
            ' argument is passed as False for both lookups in this class.
            Dim lRepContext = Await lProxy.GroupMemberLookupItemAsync(ID)
            If lRepContext.Success = False Then
                ' The server's error context is copied as is, with an empty extra message, so the
                ' caller sees the original failure details.
                lReplyContext.SetError(lRepContext.ErrorContext, "")
                Return lReplyContext
            End If
            ' The raw lookup model is wrapped in an LKGroupMemberViewModel before the row is
            ' built, and Me is passed as the owning collection.
            Dim lDataRow As New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = lRepContext.Model}, False)
            ' The row is loaded before it is returned or made current, so anything reacting to the
            ' current-item change sees a populated row.
            Await lDataRow.InitialiseDataloadAsync()

            lReplyContext.ReplyObject = lDataRow

            ' Setting the current item is the last step, so a failure in loading the row above
            ' leaves the current item unchanged.
            Await SetCurrentListItemAsync(lDataRow)
        End Using

        Return lReplyContext
    End Function

    ''' <summary>
    ''' Loads group members matching Predicate into rows of this collection. ClearList decides
    ''' whether existing rows are kept, and the reply reports only whether the server call
    ''' succeeded.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clearing happens before the server call, so with ClearList True a failed lookup leaves
        ' the list empty instead of restoring the old rows.
        If ClearList = True Then
            VmList.Clear()
        End If

        ' The proxy uses the same UseMaster setting as GetLookupItemAsync, so single-item and list
        ' lookups read from the same source.
        Using lProxy As New DataProxy.GroupMemberProxy(UseMaster, False)

            ' Predicate goes to the server unchanged; the default empty value is passed through as
            ' well.
            Dim lRepContext = Await lProxy.GroupMemberLookupAsync(Predicate)
            If lRepContext.Success = False Then
                ' The early return skips RefreshCollectionList, so after a failure the list is not
                ' refreshed and the current record is not set.
                Return lRepContext.ToServerReplyContext
            End If
            ' Rows are built and loaded one at a time, each awaited, so they are loaded in the
            ' order the server returned the models.
            For Each lModel In lRepContext.ModelList
                ' Each row is constructed with Me as its owner, but no line here adds it to
                ' VmList, so the constructor is what ties it to this collection.
                Dim lDataRow As New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = lModel}, False)
                ' With ClearList False and five existing rows, a reply of three models leads to
                ' three more rows being built and loaded, while the existing five are not touched.
                Await lDataRow.InitialiseDataloadAsync()
            Next
        End Using
        ' The refresh runs once after every row is loaded and the proxy is disposed; IfNotSet
        ' picks a current record only when none is already set, so an existing selection survives.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.IfNotSet)

        ' A new default reply is returned on success, so the server's successful reply is not
        ' passed back to the caller.
        Return New ServerReplyContext
    End Function

#End Region 'Methods


End Class
