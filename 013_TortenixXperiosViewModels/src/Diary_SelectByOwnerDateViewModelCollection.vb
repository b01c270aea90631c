' Holds a list of diary-entry view models for one owner and date range, loaded from a server
' proxy. GetItemsAsync builds a DiaryProxy, awaits SelectByOwnerDateAsync with the owner, start
' date, upto date and contact category, then passes the reply to LoadListAsync. On success,
' LoadListAsync optionally clears VmList, wraps each returned model in a new item view model with
' this collection as its first argument, and awaits each item's data load in turn. Whether or not
' the reply succeeded, it then resets the current record to the first entry. The column-label
' properties supply header text, preferring a user-defined label and falling back to a language
' string with an English default.
Imports Tortenix.Xperios.Core

''' <summary>
''' Items are typed by the generic argument, so every member of this collection is a
''' Diary_SelectByOwnerDateViewModel built either by Add or by LoadListAsync.
''' </summary>
Public Class Diary_SelectByOwnerDateViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectByOwnerDateViewModel)

#Region "Generated Code"

    ' Constructor for standalone object
    Public Sub New()

        ' Set to deleteable as collection not part of a set
        Me.IsDependancyViewModel = False

        ' Initialisation is the final step, so it runs with IsDependancyViewModel already assigned
        ' False.
        Me.InitialiseViewModel()

    End Sub

    ' Constructor for sub-view model as part of parent view model
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        ' Set the ViewModel's root model if specified
        If RootViewModel IsNot Nothing Then Me.SetRootViewModel(RootViewModel)
        ' The parent is assigned even when Nothing is passed, whereas the root is only set when
        ' supplied; a Nothing root leaves SetRootViewModel uncalled.
        Me.ParentViewModel = ParentViewModel

        ' Set to deleteable as collection not part of a set
        Me.ComplexViewModel = False

        ' Same final initialisation step as the standalone constructor, here run after the root,
        ' parent and ComplexViewModel have all been assigned.
        Me.InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Wraps one already-fetched model in a new item view model without contacting the server.
    ''' </summary>
    Public Function Add(Diary_SelectByOwnerDateModel As Tortenix.Xperios.Models.Diary_SelectByOwnerDateModel) As Diary_SelectByOwnerDateViewModel

        ' The item is built with this collection as its first argument and True as its second, the
        ' same pair LoadListAsync uses for every row it loads.
        Dim Diary_SelectByOwnerDateViewModel As New Diary_SelectByOwnerDateViewModel(Me, True)

        ' The model is attached after construction, so anything the constructor does runs before
        ' ItemModel is set.
        Diary_SelectByOwnerDateViewModel.ItemModel = Diary_SelectByOwnerDateModel

        ' Returns without awaiting InitialiseDataloadAsync and without raising a VmList change
        ' notice, both of which the bulk load path does.
        Return Diary_SelectByOwnerDateViewModel

    End Function

#Region "Column Labels"

    ''' <summary>
    ''' Each label property calls UserGetLabelDsc with the field key first; only when that returns
    ''' False does the text come from XperiosLanguage under the same key, with the literal as
    ''' default. For example, with no user label for AcademicYear the header comes from
    ''' GetLanguageString("AcademicYear", "Academic Year").
    ''' </summary>
    Public ReadOnly Property AcademicYear_ColLabel As String
        Get
            ' Starts empty, so when the user lookup succeeds the returned text is whatever
            ' UserGetLabelDsc placed in strLabel.
            Dim strLabel As String = ""
            ' A True result skips the language lookup entirely, so a user label always wins over
            ' the language table for that key.
            If Not UserGetLabelDsc("AcademicYear", strLabel) Then
                ' The language key matches the user-label key; the second argument is only the
                ' default text used when the language table has no entry.
                strLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            ' The label is recomputed on every read, with no caching, so a changed user label or
            ' language shows on the next get.
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ActivityPlanStatus_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ActivityPlanStatus", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ActivityPlanStatus", "Activity Plan Status")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ActivityPlanType", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property AdhocPayment_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("AdhocPayment", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("AdhocPayment", "Adhoc Payment")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property AllDayEvent_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("AllDayEvent", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("AllDayEvent", "All Day Event")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Assessment_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Assessment", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Assessment", "Assessment")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property BreakAllowance_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("BreakAllowance", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("BreakAllowance", "Break Allowance")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' The key is spelled with the ID suffix exactly as used by the lookups, and the default
    ''' inserts a space before it.
    ''' </summary>
    Public ReadOnly Property CentreID_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CentreID", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ConsultationEventBooking_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ConsultationEventBooking", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ConsultationEventBooking", "Consultation Event Booking")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ConsultationEventSession_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ConsultationEventSession", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ContactCategory_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ContactCategory", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Cost_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Cost", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Description_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Description", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' The default text follows the same word-splitting pattern as every other label: the key with
    ''' spaces between its capitalised words.
    ''' </summary>
    Public ReadOnly Property DiaryEntryType_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("DiaryEntryType", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("DiaryEntryType", "Diary Entry Type")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property DiaryID_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("DiaryID", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Duration_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Duration", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Frequency_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Frequency", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Location_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Location", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Location", "Location")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property MadeUp_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("MadeUp", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("MadeUp", "Made Up")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property MakeUp_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("MakeUp", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("MakeUp", "Make Up")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Owner_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Owner", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Owner", "Owner")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PayClaimProcessed_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PayClaimProcessed", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PayClaimProcessed", "Pay Claim Processed")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PaymentType_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PaymentType", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PaymentType", "Payment Type")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property RegisterKey_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("RegisterKey", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Reminder_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Reminder", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Reminder", "Reminder")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' This key is passed to both lookups unchanged, so any user label or language entry must use
    ''' this exact spelling to take effect.
    ''' </summary>
    Public ReadOnly Property ReminderMinutesBeforeStart_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ReminderMinutesBeforeStart", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ReminderMinutesBeforeStart", "Reminder Minutes Before Start")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property SchoolID_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("SchoolID", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' The default text keeps the Int suffix as a separate word, so it shows unless a user label or
    ''' language entry overrides it.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategoryInt_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ServiceTypeCategoryInt", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ServiceTypeCategoryInt", "Service Type Category Int")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ServiceTypeTitle_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ServiceTypeTitle", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property SessionNo_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("SessionNo", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' StartDateTime is one of the fields the loaded rows carry; this property only supplies its
    ''' header text, not the value.
    ''' </summary>
    Public ReadOnly Property StartDateTime_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("StartDateTime", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Subject_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Subject", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property SubLocation_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("SubLocation", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("SubLocation", "Sub Location")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property TaskResult_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TaskResult", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property TeacherID_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TeacherID", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property TeacherPayClaim_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TeacherPayClaim", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("TeacherPayClaim", "Teacher Pay Claim")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property TeachingGroup_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TeachingGroup", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property TravelAllowance_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TravelAllowance", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("TravelAllowance", "Travel Allowance")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TuitionApplicant", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property VenueRoom_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("VenueRoom", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Last of the label properties; a new column label would follow this same two-step lookup so
    ''' user overrides and translations apply.
    ''' </summary>
    Public ReadOnly Property Virtual_ColLabel As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Virtual", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Virtual", "Virtual")
            End If
            Return strLabel
        End Get
    End Property

#End Region

#End Region

#Region "Extra Code"

    ' Enhanced version of LoadListAsync that clears the list before load
    Public Overloads Async Function GetItemsAsync(Owner As Guid, StartDate As Date, UptoDate As Date, ContactCategory As Integer, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.Diary_SelectByOwnerDateModel))

        ' Create the proxy with the required load method
        Dim DIARYProxy As New DataProxy.DiaryProxy(Me.UseMaster, False)

        ' Call the proxy to get the list of records as a server reply
        Dim ServerReply As ServerModelListReplyContext(Of Models.Diary_SelectByOwnerDateModel) = Await DIARYProxy.SelectByOwnerDateAsync(Owner, StartDate, UptoDate, ContactCategory)

        ' Now call existing load function to load the proxy list into the ViewModel Collection
        Await Me.LoadListAsync(ServerReply, ClearList)

        ' The raw reply is returned after loading so callers can check Success themselves. With
        ' ClearList defaulting to False, a repeated call leaves existing VmList entries in place
        ' before new items are built.
        Return ServerReply

    End Function

    ' Load the server reply's model list into the ViewModel Collection
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Tortenix.Xperios.Models.Diary_SelectByOwnerDateModel), ClearList As Boolean) As Task

        ' On a failed reply nothing is cleared, so with ClearList True the earlier rows survive a
        ' failed load; the refresh below still runs.
        If ServerReply.Success Then

            ' Clearing happens only inside the success branch and before any new item view model
            ' is created.
            If ClearList Then Me.VmList.Clear()

            ' An empty ModelList with ClearList True leaves VmList empty but still raises the
            ' change notice. A reply of three models builds three view models, each awaited in
            ' turn.
            For Each ItemModel As Models.Diary_SelectByOwnerDateModel In ServerReply.ModelList
                ' Each item view model is given this collection as its first constructor argument;
                ' this loop makes no separate insertion into VmList.
                Dim ItemViewModel As New Diary_SelectByOwnerDateViewModel(Me, True)
                ' The model is assigned before the data load is awaited, so
                ' InitialiseDataloadAsync runs with ItemModel already set.
                ItemViewModel.ItemModel = ItemModel
                ' Items load one at a time, each finishing before the next is built. An exception
                ' from any item propagates out of LoadListAsync and GetItemsAsync, which skips the
                ' remaining items, the change notice and the refresh.
                Await ItemViewModel.InitialiseDataloadAsync()
            Next

            ' Raised once after the loop rather than per item, so listeners receive a single
            ' notice for the whole batch.
            Me.RaisePropertyChanged("VmList")

        End If

        ' Runs whether or not the reply succeeded, moving the current record to the first entry.
        ' After a failed load that did not clear, it points at the first of the previously held
        ' rows.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.FirstRecord)

    End Function

#End Region

End Class
