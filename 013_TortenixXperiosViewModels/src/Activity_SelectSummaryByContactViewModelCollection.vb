''' <summary>
''' Holds the list of activity summary rows for one contact and supplies the column header text for
''' each field in that list. GetItemsAsync asks the activity data proxy for the rows of a contact
''' ID. It then hands the reply to LoadListAsync, which rebuilds VmList with one view model per
''' returned model, awaits each one's data load, and raises a change notice on VmList. Every column
''' label property follows the same pattern: it first asks UserGetLabelDsc for a user-set caption
''' under a fixed key, and otherwise uses the language lookup for that key with an English default
''' text. The collection index is refreshed after every load, whether or not the reply succeeded.
''' </summary>
Public Class Activity_SelectSummaryByContactViewModelCollection : Inherits ListBaseViewModelCollection(Of Activity_SelectSummaryByContactViewModel)

#Region " Class Constructs "

    ''' <summary>
    ''' Standalone constructor: it sets no root or parent view model and marks the collection as not
    ''' a dependency view model before base initialisation runs.
    ''' </summary>
    Public Sub New()
        Me.IsDependancyViewModel = False

        ' Initialisation comes after the flag is assigned, so any base setup that reads
        ' IsDependancyViewModel sees False rather than its default.
        Call Me.InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Constructor for a collection owned by another view model. The root goes through
    ''' SetRootViewModel and the parent is stored directly, both before InitialiseViewModel, so
    ''' initialisation already has them. IsDependancyViewModel is not assigned on this path and
    ''' keeps whatever value the base gives it.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
        Call Me.SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False

        Call Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Wraps a single model in a new item view model owned by this collection and returns it.
    ''' Unlike LoadListAsync, this does not put the item in VmList or await InitialiseDataloadAsync,
    ''' so the caller decides what happens next.
    ''' </summary>
    Public Overloads Function Add(ByVal Activity_SelectSummaryByContactModel As Models.Activity_SelectSummaryByContactModel) As Activity_SelectSummaryByContactViewModel
        ' The owner and True argument match the ones LoadListAsync passes, so items from Add and
        ' from a load are built the same way.
        Dim item As New Activity_SelectSummaryByContactViewModel(Me, True) With {.ItemModel = Activity_SelectSummaryByContactModel}

        Return item
    End Function

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' UserGetLabelDsc is expected to fill sLabelDsc through its second argument and return True
    ''' when a user-specific caption exists for the key. When it returns False, the language lookup
    ''' supplies the caption for the same key, with the literal as the default. For example, with no
    ''' user caption and no translation, this header reads "Academic Year".
    ''' </summary>
    Public ReadOnly Property AcademicYear_ColLabel() As String
        Get
            ' Starting from an empty string keeps the variable defined whatever UserGetLabelDsc
            ' does with it before returning.
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("AcademicYear", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Uses its own key, separate from "AcademicYear", so the two columns can be captioned
    ''' independently even though their default texts are close.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("AcademicYearNo", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property AcceptedDate_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("AcceptedDate", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If

            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' The key and the default text differ here: the key stays "ActivityDsc", but with no user
    ''' caption or translation the header reads just "Activity". Overrides must use the key, not the
    ''' visible text.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("ActivityDsc", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property ActivityEndDate_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("ActivityEndDate", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ActivityEndDate", "Activity End Date")
            End If

            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Identifier columns such as this one get captions the same way as descriptive ones. Whether a
    ''' column is shown is decided elsewhere, not by these properties.
    ''' </summary>
    Public ReadOnly Property ActivityID_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("ActivityID", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property ActivityStartDate_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("ActivityStartDate", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ActivityStartDate", "Activity Start Date")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property ActivityStatus_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("ActivityStatus", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ActivityStatus", "Activity Status")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property ActivityType_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("ActivityType", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ActivityType", "Activity Type")
            End If

            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Default texts are the key split into words, "AllowRequestModification" becoming "Allow
    ''' Request Modification". Only a few properties, such as ActivityDsc and VenueDsc, depart from
    ''' this.
    ''' </summary>
    Public ReadOnly Property AllowRequestModification_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("AllowRequestModification", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property AllowRequestWithdrawal_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("AllowRequestWithdrawal", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property ApplicantsRequireApproval_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("ApplicantsRequireApproval", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property ApplicationDateTime_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("ApplicationDateTime", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property ApplicationRef_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("ApplicationRef", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property AssociatedHireID_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("AssociatedHireID", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("AssociatedHireID", "Associated Hire ID")
            End If

            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Key and default text are the same word, so an untranslated, unoverridden header reads
    ''' "Booker". The same holds for Debtor, Duration and Remission.
    ''' </summary>
    Public ReadOnly Property Booker_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("Booker", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("ContactID", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("Debtor", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Duration_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("Duration", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property EndDate_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("EndDate", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property EvidenceRequired_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("EvidenceRequired", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property HireAvailable_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("HireAvailable", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("HireAvailable", "Hire Available")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("InvoiceTransID", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReasonInfo_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("LeaveReasonInfo", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property ParentArchive_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("ParentArchive", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ParentArchive", "Parent Archive")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property ParentStatus_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("ParentStatus", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ParentStatus", "Parent Status")
            End If

            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' The pupil name columns use separate keys for first and last name, so each header can be
    ''' changed on its own.
    ''' </summary>
    Public ReadOnly Property PupilFirstName_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("PupilFirstName", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property PupilID_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("PupilID", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property PupilLastName_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("PupilLastName", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Remission_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("Remission", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property ServiceType_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("ServiceType", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property ServiceTypeCategory_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("ServiceTypeCategory", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property StartDate_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("StartDate", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property TeacherFirstName_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("TeacherFirstName", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property TeacherLastName_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("TeacherLastName", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If

            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Same lookup pattern; the default text is "Test Indicator" when neither a user caption nor a
    ''' translation exists for "TestIndicator".
    ''' </summary>
    Public ReadOnly Property TestIndicator_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("TestIndicator", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("TestIndicator", "Test Indicator")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property TimeSlotInfo_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("TimeSlotInfo", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("TimeSlotInfo", "Time Slot Info")
            End If

            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property TransferredTo_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("TransferredTo", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("TransferredTo", "Transferred To")
            End If

            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Like ActivityDsc, the key ends in "Dsc" but the default header is "Venue". A translation or
    ''' user caption must be registered under "VenueDsc" to take effect.
    ''' </summary>
    Public ReadOnly Property VenueDsc_ColLabel() As String
        Get
            Dim sLabelDsc As String = ""

            If Me.UserGetLabelDsc("VenueDsc", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("VenueDsc", "Venue")
            End If

            Return sLabelDsc
        End Get
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Fetches the summary rows for ContactID, loads them into this collection, and returns the raw
    ''' server reply. Callers can therefore inspect Success and any other reply data even though the
    ''' list has already been rebuilt from it. On an unsuccessful reply VmList keeps its previous
    ''' items, but the index refresh still runs.
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal ContactID As System.Guid) As Threading.Tasks.Task(Of Core.ServerModelListReplyContext(Of Models.Activity_SelectSummaryByContactModel))
        Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Activity_SelectSummaryByContactModel)


        ' A new proxy is created for each call, using this collection's UseMaster setting and
        ' False. Awaiting it here means loading never starts before the reply has arrived.
        ServerReply = Await New Tortenix.Xperios.DataProxy.ActivityProxy(Me.UseMaster, False).SelectSummaryByContactAsync(ContactID)

        ' The load is awaited before returning, so when the caller receives the reply VmList
        ' already reflects it whenever Success was true.
        Await Me.LoadListAsync(ServerReply)

        Return ServerReply
    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Rebuilds VmList from a server reply. A successful reply replaces the contents entirely; a
    ''' failed one leaves them alone. In both cases RefreshCollectionList runs at the end, so the
    ''' index is updated after every call.
    ''' </summary>
    Private Overloads Async Function LoadListAsync(ByVal ServerReply As Core.ServerModelListReplyContext(Of Models.Activity_SelectSummaryByContactModel)) As Threading.Tasks.Task
        ' A failed reply does not clear the list, so a failed reload leaves the previous rows in
        ' place instead of an empty grid.
        If ServerReply.Success Then
            ' Clearing before the loop keeps a second load for the same or another contact from
            ' piling new rows on top of old ones.
            Me.VmList.Clear()

            ' Each model gets a new view model owned by this collection, built as in Add, and its
            ' data load is awaited before the next model starts. Three models therefore mean three
            ' loads run one after another. If ModelList is Nothing, the For Each throws a
            ' NullReferenceException.
            For Each Activity_SelectSummaryByContactModel In ServerReply.ModelList
                Dim item As New Activity_SelectSummaryByContactViewModel(Me, True) With {.ItemModel = Activity_SelectSummaryByContactModel}
                ' InitialiseDataloadAsync finishes for each item before the loop moves on, so by
                ' the time the change notice is raised, every item's data load has completed.
                Await item.InitialiseDataloadAsync
            Next Activity_SelectSummaryByContactModel
            ' One change notice is raised after all items are processed, rather than one per item,
            ' so bound views refresh once per load. It is also raised when ModelList is empty,
            ' which leaves VmList cleared and tells bindings so.
            Me.RaisePropertyChanged("VmList")
        End If

        ' Sits outside the If so it runs on failure too. It asks the base collection to update its
        ' current-record index with UpdateIndex after the list may have changed size.
        Call Me.RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.UpdateIndex)
    End Function

#End Region

End Class
