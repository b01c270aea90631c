Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' Base of one pupil's activity (audition applicant, event delegate, exam session applicant, group
''' member, hire, study member, tuition applicant) in a PupilActivityViewModelCollection. Each kind
''' supplies the Activity* values from its own model; the debtor, booker and invoice that the finance
''' tab and FinanceManager work on are loaded here from those values.
''' </summary>
Partial Public MustInherit Class PupilActivityViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IPupilActivityViewModel

    Private m_DebtorViewModel As DebtorViewModel
    Private m_BookerViewModel As BookerViewModel
    Private m_DLInvoiceViewModelCollection As DLInvoiceViewModelCollection
    Private m_Deposit_DLInvoiceViewModelCollection As DLInvoiceViewModelCollection

#Region " Values each activity kind supplies "

    Public MustOverride ReadOnly Property FirstName As String Implements IPupilActivityViewModel.FirstName
    Public MustOverride ReadOnly Property LastName As String Implements IPupilActivityViewModel.LastName
    Public MustOverride ReadOnly Property ActivityType As String Implements IPupilActivityViewModel.ActivityType
    Public MustOverride ReadOnly Property ActivityDsc As String Implements IPupilActivityViewModel.ActivityDsc
    Public MustOverride ReadOnly Property ActivityDate As Date? Implements IPupilActivityViewModel.ActivityDate
    Public MustOverride ReadOnly Property ActivityTransValue As Decimal Implements IPupilActivityViewModel.ActivityTransValue
    Public MustOverride ReadOnly Property ActivityBalance As Decimal Implements IPupilActivityViewModel.ActivityBalance
    Public MustOverride ReadOnly Property ActivityServiceType As Guid Implements IPupilActivityViewModel.ActivityServiceType
    Public MustOverride ReadOnly Property ActivityStatusDsc As String Implements IPupilActivityViewModel.ActivityStatusDsc
    Public MustOverride ReadOnly Property ActivityRef As String Implements IPupilActivityViewModel.ActivityRef
    Public MustOverride ReadOnly Property ActivityServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum Implements IPupilActivityViewModel.ActivityServiceTypeCategory
    Public MustOverride ReadOnly Property ActivityInvoiceTransID As Guid? Implements IPupilActivityViewModel.ActivityInvoiceTransID
    Public MustOverride ReadOnly Property ActivityDepositInvoiceTransID As Guid? Implements IPupilActivityViewModel.ActivityDepositInvoiceTransID
    Public MustOverride ReadOnly Property ActivityPupilID As Guid Implements IPupilActivityViewModel.ActivityPupilID
    Public MustOverride ReadOnly Property ActivityEntryID As Guid Implements IPupilActivityViewModel.ActivityEntryID
    Public MustOverride ReadOnly Property ActivityDebtor As Guid? Implements IPupilActivityViewModel.ActivityDebtor
    Public MustOverride ReadOnly Property ActivityBooker As Guid? Implements IPupilActivityViewModel.ActivityBooker
    Public MustOverride Property ActivityStatus As String Implements IPupilActivityViewModel.ActivityStatus
    Public MustOverride Property ActivityLeaveReason As Guid? Implements IPupilActivityViewModel.ActivityLeaveReason
    Public MustOverride Property ActivityLeaveReasonInfo As String Implements IPupilActivityViewModel.ActivityLeaveReasonInfo
    Public MustOverride Property ActivityFinishDate As Date? Implements IPupilActivityViewModel.ActivityFinishDate
    Public MustOverride ReadOnly Property ActivityLeaveRequestDate As Date Implements IPupilActivityViewModel.ActivityLeaveRequestDate
    Public MustOverride ReadOnly Property ActivityLeaveRequestInfo As String Implements IPupilActivityViewModel.ActivityLeaveRequestInfo
    Public MustOverride ReadOnly Property ActivityDebtor_Individual As Boolean Implements IPupilActivityViewModel.ActivityDebtor_Individual
    Public MustOverride ReadOnly Property ActivityDebtor_Title As String Implements IPupilActivityViewModel.ActivityDebtor_Title
    Public MustOverride ReadOnly Property ActivityDebtor_FirstName As String Implements IPupilActivityViewModel.ActivityDebtor_FirstName
    Public MustOverride ReadOnly Property ActivityDebtor_LastName As String Implements IPupilActivityViewModel.ActivityDebtor_LastName
    Public MustOverride ReadOnly Property ActivityDebtor_ContactName As String Implements IPupilActivityViewModel.ActivityDebtor_ContactName
    Public MustOverride ReadOnly Property ActivityDebtor_Email As String Implements IPupilActivityViewModel.ActivityDebtor_Email

    ''' <summary>Makes this activity the current one of its own kind's parent collection.</summary>
    Public MustOverride Sub SetPupilActivityParentCurrentViewModel() Implements IPupilActivityViewModel.SetPupilActivityParentCurrentViewModel

#End Region

#Region " Formatted values "

    Public ReadOnly Property ActivityDate_Formatted As String Implements IPupilActivityViewModel.ActivityDate_Formatted
        Get
            Dim retVal As String = ""
            If Not UserGetFormattedValue("ActivityDate", retVal) Then
                If ActivityDate.HasValue Then retVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityDate)
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ActivityTransValue_Formatted As String Implements IPupilActivityViewModel.ActivityTransValue_Formatted
        Get
            Dim retVal As String = ""
            If Not UserGetFormattedValue("ActivityTransValue", retVal) Then retVal = String.Format("{0:c}", ActivityTransValue)
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ActivityBalance_Formatted As String Implements IPupilActivityViewModel.ActivityBalance_Formatted
        Get
            Dim retVal As String = ""
            If Not UserGetFormattedValue("ActivityBalance", retVal) Then retVal = String.Format("{0:c}", ActivityBalance)
            Return retVal
        End Get
    End Property

#End Region

#Region " Initialisation "

    ''' <summary>
    ''' The set-up every pupil activity row shares: the row hangs off its activity collection,
    ''' which the debtor, booker and invoice loaders below read, and the list item's own set-up
    ''' runs.
    ''' </summary>
    Protected Sub PupilActivityViewModelInitialisation(ParentCollection As PupilActivityViewModelCollection)
        If ParentCollection IsNot Nothing Then ParentListCollection = ParentCollection
        MyBase.InitialiseViewModel()
    End Sub

#End Region

#Region " Debtor, booker and invoices "

    Private ReadOnly Property ActivityCollection As PupilActivityViewModelCollection
        Get
            Return TryCast(ParentListCollection, PupilActivityViewModelCollection)
        End Get
    End Property

    Private Property IPupilActivityViewModel_SelectedTabIndex As Integer Implements IPupilActivityViewModel.SelectedTabIndex
        Get
            Return SelectedTabIndex
        End Get
        Set(value As Integer)
            SelectedTabIndex = value
        End Set
    End Property

    Public Property DebtorViewModel As DebtorViewModel Implements IPupilActivityViewModel.DebtorViewModel
        Get
            Return m_DebtorViewModel
        End Get
        Set(value As DebtorViewModel)
            If ChangePropertyValue(m_DebtorViewModel, value, "") Then RaisePropertyChanged(NameOf(DebtorViewModel))
        End Set
    End Property

    Public Property BookerViewModel As BookerViewModel Implements IPupilActivityViewModel.BookerViewModel
        Get
            Return m_BookerViewModel
        End Get
        Set(value As BookerViewModel)
            If ChangePropertyValue(m_BookerViewModel, value, "") Then RaisePropertyChanged(NameOf(BookerViewModel))
        End Set
    End Property

    Public Property DLInvoiceViewModelCollection As DLInvoiceViewModelCollection Implements IPupilActivityViewModel.DLInvoiceViewModelCollection
        Get
            Return m_DLInvoiceViewModelCollection
        End Get
        Set(value As DLInvoiceViewModelCollection)
            If ChangePropertyValue(m_DLInvoiceViewModelCollection, value, "") Then RaisePropertyChanged(NameOf(DLInvoiceViewModelCollection))
        End Set
    End Property

    Public Property Deposit_DLInvoiceViewModelCollection As DLInvoiceViewModelCollection Implements IPupilActivityViewModel.Deposit_DLInvoiceViewModelCollection
        Get
            Return m_Deposit_DLInvoiceViewModelCollection
        End Get
        Set(value As DLInvoiceViewModelCollection)
            If ChangePropertyValue(m_Deposit_DLInvoiceViewModelCollection, value, "") Then RaisePropertyChanged(NameOf(Deposit_DLInvoiceViewModelCollection))
        End Set
    End Property

    ''' <summary>
    ''' Builds the debtor of the activity from ActivityDebtor, once; with no debtor nothing is fetched.
    ''' </summary>
    Public Async Function LoadLookupDebtorAsync() As Task(Of ServerReplyContext) Implements IPupilActivityViewModel.LoadLookupDebtorAsync
        Dim ServerReply As New ServerReplyContext
        If DebtorViewModel Is Nothing AndAlso ActivityDebtor.GetValueOrDefault(Guid.Empty) <> Guid.Empty Then
            Dim Debtor As New DebtorViewModel(True, ActivityCollection?.ParentRecordCardViewModel, ActivityCollection?.ParentContainerViewModel, Me) With {.ID = ActivityDebtor.Value}
            ServerReply = Await Debtor.GetLookupItem()
            If Not ServerReply.Success Then
                DisplayErrorMessage("Load Debtor Lookup", ServerReply.ErrorContext)
            Else
                DebtorViewModel = Debtor
            End If
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Builds the booker of the activity from ActivityBooker, once; with no booker nothing is fetched.
    ''' </summary>
    Public Async Function LoadLookupBookerAsync() As Task(Of ServerReplyContext) Implements IPupilActivityViewModel.LoadLookupBookerAsync
        Dim ServerReply As New ServerReplyContext
        If BookerViewModel Is Nothing AndAlso ActivityBooker.GetValueOrDefault(Guid.Empty) <> Guid.Empty Then
            Dim Booker As New BookerViewModel(True, ActivityCollection?.ParentRecordCardViewModel, ActivityCollection?.ParentContainerViewModel, Me) With {.ID = ActivityBooker.Value}
            ServerReply = Await Booker.GetLookupItem()
            If Not ServerReply.Success Then
                DisplayErrorMessage("Load Booker Lookup", ServerReply.ErrorContext)
            Else
                BookerViewModel = Booker
            End If
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Reads the activity's invoice and its deposit invoice afresh into their collections, under the
    ''' record card and container given. An activity without an invoice keeps its collections.
    ''' </summary>
    Public Async Function LoadLookupDLInvoiceAsync(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel) As Task(Of ServerReplyContext) Implements IPupilActivityViewModel.LoadLookupDLInvoiceAsync
        Dim ParentRecordCard = TryCast(ParentUpdateableViewModel, IRecordCardBaseViewModel)
        If ActivityInvoiceTransID.HasValue Then
            Dim Invoices As New DLInvoiceViewModelCollection(ParentRecordCard, ParentContainerViewModel, Me, True)
            Dim rc As ServerReplyContext = Await Invoices.GetLookupItem(ActivityInvoiceTransID.Value, False)
            If Not rc.Success Then
                DisplayErrorMessage("Load Invoice", rc.ErrorContext)
                Return rc
            End If
            DLInvoiceViewModelCollection = Invoices
        End If
        If ActivityDepositInvoiceTransID.HasValue Then
            Dim Deposits As New DLInvoiceViewModelCollection(ParentRecordCard, ParentContainerViewModel, Me, True)
            Dim rc As ServerReplyContext = Await Deposits.GetLookupItem(ActivityDepositInvoiceTransID.Value, False)
            If Not rc.Success Then
                DisplayErrorMessage("Load Deposit Invoice", rc.ErrorContext)
                Return rc
            End If
            Deposit_DLInvoiceViewModelCollection = Deposits
        End If
        Return New ServerReplyContext
    End Function

#End Region

End Class
