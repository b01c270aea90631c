' Loads, saves and sync-queues a single card transaction, and turns its one-letter status into
' localised text. GetItem by ID stores the ID and hands off to the parameterless GetItem. That
' overload skips the fetch when no update is required, loads lookups only when the item has no
' parent collection, and then replaces the item model from the proxy. Save runs validation, the
' before-update hook, the proxy update and the after-update hook in that order, stopping at the
' first failed reply. Only after all four succeed does it clear Modified and push the change to
' the sync store.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class CardTransactionViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Properties "

    ''' <summary>
    ''' Any status other than C, F or S, including Nothing, falls through to the Unknown text. Each
    ''' case passes a language key plus an English fallback.
    ''' </summary>
    Public ReadOnly Property StatusDsc As String
        Get
            Select Case Status
                Case "C"
                    Return Language.GetLanguageString("CardTransactionStatusC", "Incomplete")
                Case "F"
                    Return Language.GetLanguageString("CardTransactionStatusF", "Failed")
                Case "S"
                    Return Language.GetLanguageString("CardTransactionStatusS", "Success")
                Case Else ' "U"
                    Return Language.GetLanguageString("CardTransactionStatusU", "Unknown")
            End Select
        End Get
    End Property

    Public Overrides Function UserGetFormattedValue(ByVal propertyName As String, ByRef FormattedValue As String) As Boolean
        ' The Select has no cases, so every property name reaches Return False and FormattedValue
        ' is never set here.
        Select Case propertyName
        End Select
        Return False
    End Function

#Region " Data Handling "

    Public Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no refresh is needed, an empty reply is returned at once and the current model is
        ' kept.
        If Not UpdateRequired() Then
            Return New ServerReplyContext
        End If

        ' An item owned by a parent collection skips its own lookup load.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookups()
        End If

        BeforeGetItem()

        Dim proxy As New CardTransactionProxy
        Dim reply As ServerModelReplyContext(Of CardTransactionModel) = Await proxy.GetCardTransactionAsync(ID, False)
        If reply.Success Then
            ' A successful call that brings back no model is turned into a failure reply with a
            ' not-found error, so callers never get success without data.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("CardTransaction with ID {0} not found", ID), "", "")
                Return reply.ToServerReplyContext()
            End If
            ItemModel = reply.Model
            LoadLinkedTables()
            AfterGetItem()
            ' An empty property name signals that every bound property changed. Modified is
            ' cleared afterwards so the freshly loaded item is not marked as changed.
            RaisePropertyChanged("")
            Modified = False
        End If
        Return reply.ToServerReplyContext()
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = OKToSave()
        If Not reply.Success Then
            Return reply
        End If

        reply = Await BeforeUpdateUserCode()
        If Not reply.Success Then
            Return reply
        End If

        Dim proxy As New CardTransactionProxy
        reply = Await proxy.UpdateCardTransactionAsync(ItemModel, False)
        If Not reply.Success Then
            Return reply
        End If

        reply = Await AfterUpdateUserCode()
        If Not reply.Success Then
            Return reply
        End If

        Modified = False
        ' The sync step runs after Modified is cleared, and Save returns the after-update reply
        ' whatever the sync step does.
        Await UpdateLKData(proxy)
        Return reply
    End Function

    Public Async Function UpdateLKData(ByVal CardTransactionProxy As CardTransactionProxy) As Task
        ' An added or modified item is copied field by field into a sync model. A deleted item is
        ' sent by its CardTransaction key alone. Any other state sends nothing.
        If ItemModel.WasAddedOrModified() Then
            Dim syncModel As New syncCardTransactionModel With {
                .CardTransaction = CardTransaction,
                .Debtor = Debtor,
                .TransDate = TransDate,
                .TransValue = TransValue,
                .InvoiceTransID = InvoiceTransID,
                .CardTransRef = CardTransRef,
                .AuthorisationCode = AuthorisationCode,
                .SecurityKey = SecurityKey,
                .CustomerRef = CustomerRef,
                .Last4Digits = Last4Digits,
                .CardType = CardType,
                .Expires = Expires,
                .Status = Status,
                .StatusDetail = StatusDetail,
                .TransType = TransType,
                .TransNo = TransNo,
                .ParentCardTransaction = ParentCardTransaction,
                .RefundedValue = RefundedValue
            }
            Await CardTransactionProxy.UpdateCardTransactionToSyncAsync(True, syncModel, False)
        ElseIf ItemModel.WasDeleted() Then
            Await CardTransactionProxy.DeleteCardTransactionToSyncAsync(True, CardTransaction, False)
        End If
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' No lookups are fetched here, so the flag is set and True is returned at once.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

#End Region

End Class
