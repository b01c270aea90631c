' Loads an exam session applicant's data on demand instead of up front. Selecting tab 1 loads the
' invoice lookups. Selecting tab 2, or toggling the exam details panel, fetches the applicant item
' and then the parent collection's lookups, and the toolbar is refreshed after every tab change. A
' shared TaskCompletionSource field lets load requests that overlap wait on a single fetch. The
' invoice lookup for InvoiceTransID is fetched only when it is missing or stale, and views are
' notified once it is set.
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.Interfaces
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models.Interfaces

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel
#Region "Declarations"
    Public Enum vmExamSessionApplicantListLookupEnum
        ContactTag = 0
    End Enum

#End Region

#Region "Lookups"

    Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoaded() As Task
        ' A fetch happens only when an ID is set and the cached lookup is absent or belongs to
        ' another ID. For example, a cached ID of 5 with an InvoiceTransID of 7 triggers a reload,
        ' while a cleared ID leaves the old lookup in place.
        If InvoiceTransID.HasValue AndAlso (m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID) Then
            Dim proxy As New DLInvoiceProxy()
            Dim svrContext = Await proxy.DLInvoiceLookupItemAsync(InvoiceTransID.Value, False)

            If Not svrContext.Success Then
                Me.DisplayErrorMessage("Lookup DLInvoice", svrContext.ErrorContext)
            Else
                Me.m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel() With {.LKDLInvoiceModel = svrContext.Model}
                ' The notifications follow the assignment, so bindings read the new lookup.
                Me.RaisePropertyChanged(NameOf(InvoiceTransID_DLInvoiceLK))
                Me.RaisePropertyChanged(NameOf(InvoiceTransID_DisplayName))
                Me.LookupPopulated(NameOf(InvoiceTransID_DLInvoiceLK))
            End If
        End If
    End Function

#End Region

    Public Overrides Async Sub TabIndexChanged(ByVal NewTabIndex As Integer)
        Select Case NewTabIndex
            Case 1
                Await Me.LoadLookupDLInvoiceAsync(Me.ParentCollection.ParentRecordCardViewModel, Me.ParentCollection.ParentContainerViewModel)
            Case 2
                Await LoadExamSessionApplicantAsync()
        End Select

        ' This runs for every tab index, including tabs that load nothing, after any load for tab
        ' 1 or tab 2 has finished.
        Me.ParentCollection.ParentRecordCardViewModel.RefreshToolBar()
    End Sub

    Public Property ExamDetails_IsExpanded() As Boolean
        Get
            Return Me.m_ExamDetails_IsExpanded
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change triggers the notification and the load. Collapsing the panel
            ' therefore also starts a load, which returns immediately when the item is already
            ' present.
            If Me.ChangePropertyValue(Me.m_ExamDetails_IsExpanded, value) Then
                Me.RaisePropertyChanged("ExamDetails_IsExpanded")

                ' The load is started without being awaited, so the setter returns
                ' before the item arrives.
                Dim StartLoad As Action = Async Sub()
                                              Dim svrContext = Await LoadExamSessionApplicantAsync()
                                          End Sub
                StartLoad()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the fetch that is in progress. It is set only while GetItem runs and is cleared in
    ''' Finally, so overlapping callers share one reply.
    ''' </summary>
    Private m_ExamSessionApplicantLoad As System.Threading.Tasks.TaskCompletionSource(Of ServerReplyContext)

    Public Async Function LoadExamSessionApplicantAsync() As [Task](Of ServerReplyContext)
        Dim svrContext As ServerReplyContext

        ' The item is fetched only while ItemModel is Nothing. A call made while that fetch runs
        ' waits for it and returns its reply. Later calls from expanding the panel or selecting
        ' tab 2 skip the fetch and return a new default ServerReplyContext.
        If m_ExamSessionApplicantLoad IsNot Nothing Then Return Await m_ExamSessionApplicantLoad.Task
        If (ItemModel Is Nothing) Then
            Dim load As New System.Threading.Tasks.TaskCompletionSource(Of ServerReplyContext)()
            m_ExamSessionApplicantLoad = load
            Try
                svrContext = Await GetItem(0)
                ' On failure the error is shown, and the lookup load and the XML notification are
                ' skipped, but waiting callers still receive the failed reply.
                If Not svrContext.Success Then Me.DisplayErrorMessage("Load Exam Session Applicant", svrContext.ErrorContext) : GoTo EndOf

                Await Me.ParentCollection.LoadLookups()
                Me.RaisePropertyChanged("AdditionalInformationXML_Formatted")
EndOf:
                load.SetResult(svrContext)
                Return svrContext
            Catch ex As Exception
                ' Waiting callers see the same exception that the first caller rethrows.
                load.SetException(ex)
                Throw
            Finally
                ' Clearing the field lets a later call fetch again if ItemModel is still Nothing,
                ' for example after a failed reply.
                m_ExamSessionApplicantLoad = Nothing
            End Try
        End If

        Return New ServerReplyContext()
    End Function

End Class
