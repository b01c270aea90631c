' Extends the receipt view model with a read-only debtor archive flag, a transaction identifier
' made of the transaction number alone, and on-demand loading of the ledger item. The archive flag
' reads through the debtor lookup object, and the loader fetches the item only when none is held
' yet.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class DLReceiptViewModel
#Region "Properties"
#Region "Collections"
#End Region

#Region "Relationship Objects"
#End Region

#Region "Lookup Objects"
#End Region

#Region "Lookup Properties"
#End Region

#Region "Extended Property Flags"
#End Region

#Region "Linked Fields"

#Region "Debtor_AddressLine1"
#End Region

#Region "Debtor_AddressLine2"




#End Region

#Region "Debtor_Town"




#End Region

#Region "Debtor_County"




#End Region

#Region "Debtor_PostCode"




#End Region

#Region "Debtor_Email"




#End Region

#Region "Debtor_FinanceEmail"




#End Region

#Region "Debtor_Mobile1"




#End Region

#Region "Debtor_LandLine1"




#End Region

#Region "Debtor_ZendevioContactID"




#End Region

#Region "Debtor_BlockAllCommunication"




#End Region

#Region "Debtor_Archive"

    <VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive As Boolean
        Get
            ' In design mode it returns False without touching the debtor lookup.
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing debtor lookup or an empty Archive value both give False.
            Return If(Debtor_DebtorLK?.Archive, False)
        End Get
    End Property



#End Region

#End Region

#End Region

#Region "Methods"



    'Overrides this to remove the column info, as lines won't show this info
    Public Overrides ReadOnly Property TransNoLineNo As String
        Get
            ' Only the transaction number is returned, with nothing added for a line.
            Return TransNo
        End Get
    End Property


    Public Overrides Async Function EnsureLedgerItemLoadedAsync() As Task(Of ServerReplyContext)
        ' A fetch happens only when no item model is held, so repeat calls skip the server.
        If ItemModel Is Nothing Then
            Dim ReplyContext As ServerReplyContext = Await Me.GetItemAsync()
            'Get Item failed, Return Context.
            If ReplyContext.ReplyType = ServerReplyContext.ServerReplyTypeEnum.UnSuccessful Then
                ' The failed reply is passed back unchanged so the caller keeps its failure
                ' details.
                Return ReplyContext 'Failed to get item, return original call
            End If
        End If
        ' A new reply context is returned both when the item was already loaded and when the fetch
        ' was not unsuccessful.
        Return New ServerReplyContext
    End Function

#End Region

End Class
