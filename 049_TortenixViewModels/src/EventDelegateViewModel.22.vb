' Adds on-demand loading to the event delegate view model: a cached invoice lookup, loading driven
' by the selected tab, and read-only views of lookup lists held by the parent collection.
' TabIndexChanged sends tab 1 to invoice lookup loading and tab 2 to LoadEventDelegateAsync, then
' refreshes the record card toolbar. The delegate record is fetched only once, and the
' collection's lookups are loaded only after that fetch succeeds.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Zendevio.DataProxy
Imports Tortenix.Core.ViewModels
Imports System.Data.SqlClient
Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel
#Region "Constructors and Dispose Methods"
#End Region
#Region "List Lookups"

    Public Enum vmEventDelegateListLookupEnum
        ContactTag
    End Enum

#End Region 'List Lookups
#Region "Commands"
#End Region 'Commands

    Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoaded() As Task
        ' Goes to the proxy only when nothing is cached or the cached lookup belongs to a
        ' different invoice transaction, so repeated calls for the same ID cost nothing.
        If m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID Then
            Dim DataProxy As New DLInvoiceProxy
            Dim lkReply = Await DataProxy.DLInvoiceLookupItemAsync(InvoiceTransID.Value, False)
            ' On failure the old cached lookup is kept and the method returns, so a later call
            ' retries the lookup.
            If Not lkReply.Success Then
                BaseViewModel.DisplayErrorMessage("Lookup DLInvoice", lkReply.ErrorContext, Nothing)
                Exit Function
            Else
                m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = lkReply.Model}
                ' Both the lookup and the display name are announced so that bindings on either
                ' one update.
                RaisePropertyChanged(NameOf(InvoiceTransID_DLInvoiceLK))
                RaisePropertyChanged(NameOf(InvoiceTransID_DisplayName))
                LookupPopulated(NameOf(InvoiceTransID_DLInvoiceLK))
            End If
        End If
        Return
    End Function

    ''' <summary>
    ''' Async Sub cannot be awaited by the caller. The toolbar refresh runs only after the chosen
    ''' load finishes, and any other tab index just refreshes the toolbar.
    ''' </summary>
    Public Overrides Async Sub TabIndexChanged(NewTabIndex As Integer)
        Select Case NewTabIndex
            Case 1
                Await LoadLookupDLInvoiceAsync(ParentCollection.ParentRecordCardViewModel, ParentCollection.ParentContainerViewModel)
            Case 2
                Await LoadEventDelegateAsync()
        End Select
        ParentCollection.ParentRecordCardViewModel.RefreshToolBar()
    End Sub

#Region "Load / Save Methods"
    Public Async Function LoadEventDelegateAsync() As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext
        ' Once ItemModel is set, later calls skip the server and return a new, empty reply
        ' context.
        If ItemModel Is Nothing Then
            replyContext = Await GetItem(0)
            If Not replyContext.Success Then
                BaseViewModel.DisplayErrorMessage("Load Event Delegate", replyContext.ErrorContext, Nothing)
                ' Skips the lookup load and returns the failed reply to the caller.
                GoTo ExitLoad
            End If
            Await ParentCollection.LoadLookups()
            RaisePropertyChanged(NameOf(AdditionalInformationXML_Formatted))
        Else
            replyContext = New ServerReplyContext
        End If
ExitLoad:
        Return replyContext
    End Function

#End Region 'Load / Save Methods
#Region "Available lookups"
    ' The choices offered on a delegate are its collection's.
    Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            ' Returns Nothing when the delegate has no parent collection.
            Return ParentCollection?.AvailableLeaveReasonLK
        End Get
    End Property

    Public ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            Return ParentCollection?.AvailableDiscountCodeLK
        End Get
    End Property

    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            Return ParentCollection?.AvailableBursaryLK
        End Get
    End Property

    Public ReadOnly Property AvailableInterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            Return ParentCollection?.AvailableInterestSourceLK
        End Get
    End Property

    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            Return ParentCollection?.AvailableTortenixFormLK
        End Get
    End Property

#End Region

End Class
