Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.XperiosPopup
Imports Tortenix.Xperios.Client

Partial Public Class DLInvoiceLineViewModel

    ''' <summary>
    ''' Loads the charge rate linked to this line and publishes it as ActivityRate_ActivityRateLK,
    ''' which all the ActivityRate_ properties read from.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        Xlog(2, "Start Get linked Tables")

        Dim ItemProxy As DLInvoiceLineProxy = DirectCast(Me.ItemModel, DLInvoiceLineProxy)

        ' Only a Nothing item model takes this early exit with an empty reply. A model of another
        ' type fails in the DirectCast above instead.
        If ItemProxy Is Nothing Then Return New ServerReplyContext

        'Make ASYNC Call to get data
        Dim Result As ServerReplyContext = Await XperiosClient.SelectAsync(ItemProxy.ActivityRate_ProxyKey, Me.ItemIncludeDependancyMask)
        Dim ActivityRateProxy As ActivityRateProxy = DirectCast(Result(NameOf(ActivityRateProxy)), ActivityRateProxy)

        ' When no charge rate comes back, ActivityRate_ActivityRateLK keeps whatever it held
        ' before, so the ActivityRate_ fields may still show an earlier rate.
        If ActivityRateProxy Is Nothing Then Return Result

        'Update LKViewModel
        If Me.LKDLInvoiceLineViewModel Is Nothing Then
            ' The lookup view model is created before the charge rate lookup is assigned.
            Me.InitLookupViewModel()
        End If

        '------ Tables --------------------

        '------ ActivityRateProxy --------------------
        ActivityRate_ActivityRateLK = DirectCast(XperiosModel.GetLK("tblActivityRate", ActivityRateProxy), LKActivityRateViewModel)

        Return Result

    End Function

    ''' <summary>
    ''' Nothing here is awaited, so this completes synchronously. The lookup view model is created
    ''' on first use if it does not exist yet.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(DLInvoiceLineProxy As DLInvoiceLineProxy) As Task

        'Update LKViewModel
        If Me.LKDLInvoiceLineViewModel Is Nothing Then Me.InitLookupViewModel()

        With Me.LKDLInvoiceLineViewModel

            .UpdateLKData(DLInvoiceLineProxy)

        End With

    End Function

End Class
