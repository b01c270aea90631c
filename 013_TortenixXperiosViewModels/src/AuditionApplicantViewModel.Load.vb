''' <summary>
''' What the applicant's load and save (AuditionApplicantViewModel.4) go through.
''' </summary>
Partial Public Class AuditionApplicantViewModel

    ''' <summary>
    ''' Where the view model tells that a load has ended (False): it is busy no longer.
    ''' </summary>
    Private ReadOnly IsLoadingDataSubject As IObserver(Of Boolean) = New ViewModelObserver(Of Boolean)(Sub(Loading) IsBusy = Loading)

    ''' <summary>
    ''' Where the view model is told its data changed: CheckModelChanged reads again whether its
    ''' record still holds changes to save.
    ''' </summary>
    Private ReadOnly DataModifiedSubject As IObserver(Of TortenixCoreEnums.ViewModelDataChangedEnum) =
        New ViewModelObserver(Of TortenixCoreEnums.ViewModelDataChangedEnum)(Sub(Change) Modified = ItemModel IsNot Nothing AndAlso Model.GetModifiedChildren.Count > 0)

    ''' <summary>
    ''' True while a save runs.
    ''' </summary>
    Public Property SaveDataInProgress As Boolean

    ''' <summary>
    ''' The applicant's record.
    ''' </summary>
    Private ReadOnly Property Model As AuditionApplicantModel
        Get
            Return ItemModel
        End Get
    End Property

    ''' <summary>
    ''' Loads the applicant's own record (AuditionApplicant).
    ''' </summary>
    Private Async Function RunLoadSingleItemAsync() As Task(Of ServerReplyContext)
        Return Await RunLoadSingleItemAsync(AuditionApplicant)
    End Function

    ''' <summary>
    ''' Loads the applicant with that ID and the dependants IncludeDependantsMask asks (bit 1 the
    ''' items, bit 2 the time slots; see AfterGetItemAsync), once pending changes are dealt with.
    ''' A successful reply with no model becomes a not-found failure.
    ''' </summary>
    Private Async Function RunLoadSingleItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        IsBusy = True
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()
        Dim applicantReply As ServerModelReplyContext(Of AuditionApplicantModel) = Await New AuditionApplicantProxy(UseMaster, False).GetAuditionApplicantModelAsync(ID, Me.IncludeDependantsMask)
        If applicantReply.Success Then
            If applicantReply.Model Is Nothing Then
                applicantReply.ResultInformation = ""
                applicantReply.Success = False
                applicantReply.ErrorContext = New ErrorContext(String.Format("AuditionApplicant with ID {0} not found", ID))
                Return applicantReply.ToServerReplyContext()
            End If
            ItemModel = applicantReply.Model
            Me.ID = ID
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            Modified = False
        End If
        Return applicantReply.ToServerReplyContext()
    End Function

    ''' <summary>
    ''' Tab 1: the applicant's audition items.
    ''' </summary>
    Private Async Function LoadFirstTabAsync() As Task(Of ServerReplyContext)
        Return (Await AuditionApplicantItemViewModelCollection.GetItemsByAuditionApplicantAsync(AuditionApplicant, True)).ToServerReplyContext()
    End Function

    ''' <summary>
    ''' Tab 2: the applicant's time slots.
    ''' </summary>
    Private Async Function LoadSecondTabAsync() As Task(Of ServerReplyContext)
        Return (Await AuditionApplicantTimeSlotViewModelCollection.GetItemsByAuditionApplicantAsync(AuditionApplicant, True)).ToServerReplyContext()
    End Function

    ''' <summary>
    ''' Tab 3: the applicant's invoices (LoadLookupDLInvoiceAsync).
    ''' </summary>
    Private Function LoadThirdTabAsync() As Task(Of ServerReplyContext)
        Return LoadLookupDLInvoiceAsync()
    End Function

    ''' <summary>
    ''' Tab 6: the journal, keyed on Booker, falling back to Debtor and then PupilID, as for the
    ''' other pupil activities.
    ''' </summary>
    Private Function LoadActivityJournalAsync() As Task
        Return ProcessLoadJournalAsync(If(Me.Booker, If(Me.Debtor, Me.PupilID)).Value)
    End Function

End Class

''' <summary>
''' An observer that hands each value it is told of to an action.
''' </summary>
Friend Class ViewModelObserver(Of T)
    Implements IObserver(Of T)

    Private ReadOnly Action As Action(Of T)

    Public Sub New(Action As Action(Of T))
        Me.Action = Action
    End Sub

    Public Sub OnNext(value As T) Implements IObserver(Of T).OnNext
        Action(value)
    End Sub

    Public Sub OnError([error] As Exception) Implements IObserver(Of T).OnError
    End Sub

    Public Sub OnCompleted() Implements IObserver(Of T).OnCompleted
    End Sub

End Class
