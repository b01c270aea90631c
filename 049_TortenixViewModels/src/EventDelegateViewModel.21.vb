' Loads lookup data for an event delegate view model from server proxies and caches it on the
' instance. The ContactTag list is fetched once and each server model is wrapped in a lookup view
' model. The pupil, debtor, booker and deposit invoice lookups each fetch a single item only when
' their cached view model is missing or its ID no longer matches the current key property. On
' success they raise change notifications for the lookup and its display name and call
' LookupPopulated. On failure they show an error and leave the cache as it was.
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Linq 


Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

    <DebuggerStepThrough()>
    Public Async Function LoadListLookups(ListLookup As vmEventDelegateListLookupEnum) As Task
        ' Only ContactTag is handled here. Other enum values return without doing anything.
        Select Case ListLookup
            Case vmEventDelegateListLookupEnum.ContactTag
                ' The list loads only while ContactTagLK is Nothing, so once it is filled this
                ' method never refreshes it. Setting ContactTagLK to Nothing is what allows a
                ' reload.
                If (Me.ContactTagLK Is Nothing) Then
                    Dim proxy As New ContactTagProxy()
                    Dim reply As ServerLKModelListReplyContext(Of LKContactTagModel) = Await proxy.ContactTagLookupAsync("", False)
                    If (Not reply.Success) Then
                        Me.DisplayErrorMessage("Error Loading ContactTag Lookup", reply.ErrorContext.ToString)
                        ' Returning before the assignment keeps ContactTagLK at Nothing, so a
                        ' later call retries the request.
                        Return
                    End If
                    Me.ContactTagLK = New List(Of LKContactTagViewModel)()
                    For Each itm In reply.ModelList
                        Me.ContactTagLK.Add(New LKContactTagViewModel With {.LKContactTagModel = itm})
                    Next
                    Me.RaisePropertyChanged("ContactTagLK")
                End If
        End Select
    End Function

    <DebuggerStepThrough()>
    Public Async Function EnsurePupilID_PupilLKLoaded() As Task
        ' The cached lookup is reused only when its ID equals PupilID. For example, a cached ID of
        ' 5 with PupilID now 7 triggers a fetch, while 5 and 5 makes no request.
        If (Me.m_PupilID_PupilLK Is Nothing OrElse Me.m_PupilID_PupilLK.ID <> Me.PupilID) Then
            Dim proxy As New PupilProxy
            Dim reply As ServerLKModelReplyContext(Of LKPupilModel) = Await proxy.PupilLookupItemAsync(Me.PupilID, False)
            If (Not reply.Success) Then
                ' After a failure the old cached lookup, possibly for a previous PupilID, stays in
                ' place.
                Me.DisplayErrorMessage("Lookup Pupil", reply.ErrorContext, Nothing)
            Else
                Me.m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = reply.Model}
                Me.RaisePropertyChanged("PupilID_PupilLK")
                Me.RaisePropertyChanged("PupilID_DisplayName")
                Me.LookupPopulated("PupilID_PupilLK")
            End If
        End If
    End Function
    <DebuggerStepThrough()>
    Public Async Function EnsureDebtor_DebtorLKLoaded() As Task
        ' Follows the same reuse-or-refetch rule as the pupil lookup, keyed on Debtor.
        If (Me.m_Debtor_DebtorLK Is Nothing OrElse Me.m_Debtor_DebtorLK.ID <> Me.Debtor) Then
            Dim proxy As New DebtorProxy
            Dim reply As ServerLKModelReplyContext(Of LKDebtorModel) = Await proxy.DebtorLookupItemAsync(Me.Debtor, False)
            If (Not reply.Success) Then
                Me.DisplayErrorMessage("Lookup Debtor", reply.ErrorContext, Nothing)
            Else
                Me.m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = reply.Model}
                Me.RaisePropertyChanged("Debtor_DebtorLK")
                Me.RaisePropertyChanged("Debtor_DisplayName")
                Me.LookupPopulated("Debtor_DebtorLK")
            End If
        End If
    End Function
    ''' <summary>
    ''' Simply delegates, so it inherits the cache check and error handling of
    ''' EnsureDebtor_DebtorLKLoaded.
    ''' </summary>
    Public Async Function LoadDebtorAsync() As Task
        Await EnsureDebtor_DebtorLKLoaded()
    End Function
    <DebuggerStepThrough()>
    Public Async Function EnsureBooker_ContactLKLoaded() As Task
        ' Follows the same reuse-or-refetch rule, keyed on Booker.
        If (Me.m_Booker_ContactLK Is Nothing OrElse Me.m_Booker_ContactLK.ID <> Me.Booker) Then
            Dim proxy As New ContactProxy
            Dim reply As ServerLKModelReplyContext(Of LKContactModel) = Await proxy.ContactLookupItemAsync(Me.Booker, False)
            If (Not reply.Success) Then
                Me.DisplayErrorMessage("Lookup Contact", reply.ErrorContext, Nothing)
            Else
                Me.m_Booker_ContactLK = New LKContactViewModel With {.LKContactModel = reply.Model}
                Me.RaisePropertyChanged("Booker_ContactLK")
                Me.RaisePropertyChanged("Booker_DisplayName")
                Me.LookupPopulated("Booker_ContactLK")
            End If
        End If
    End Function
    <DebuggerStepThrough()>
    Public Async Function EnsureDepositInvoiceTransID_DLInvoiceLKLoaded() As Task
        ' DepositInvoiceTransID is nullable. With no value the method returns at once and keeps
        ' any invoice lookup already cached.
        If Not Me.DepositInvoiceTransID.HasValue Then Return
        If (Me.m_DepositInvoiceTransID_DLInvoiceLK Is Nothing OrElse Me.m_DepositInvoiceTransID_DLInvoiceLK.ID <> Me.DepositInvoiceTransID) Then
            Dim proxy As New DLInvoiceProxy
            ' Value is read only after the HasValue guard above, so it always holds a number here.
            Dim reply As ServerLKModelReplyContext(Of LKDLInvoiceModel) = Await proxy.DLInvoiceLookupItemAsync(Me.DepositInvoiceTransID.Value, False)
            If (Not reply.Success) Then
                Me.DisplayErrorMessage("Lookup DLInvoice", reply.ErrorContext, Nothing)
            Else
                Me.m_DepositInvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = reply.Model}
                Me.RaisePropertyChanged("DepositInvoiceTransID_DLInvoiceLK")
                Me.RaisePropertyChanged("DepositInvoiceTransID_DisplayName")
                Me.LookupPopulated("DepositInvoiceTransID_DLInvoiceLK")
            End If
        End If
    End Function

End Class
