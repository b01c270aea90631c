Imports System.ComponentModel.DataAnnotations
Imports System.Threading
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLReceiptViewModel
            Await Task.Run(Async Function()
                               Await CardTransactionViewModel.GetLookupData(Me, Result, New LookupServerRequestContext(Me.AcademicYear, m_CardTransaction_CardTransactionLK.AcademicYear, TortenixXperiosApp))
                               Await CheckChangeTriggers()
                           End Function
                           )

    ''' <summary>
    ''' This runs only while a card transaction key is set. After the lookup data arrives,
    ''' CheckChangeTriggers runs so that properties depending on the card transaction
    ''' re-evaluate.
    ''' </summary>
    ''' <summary>
    ''' The server is told which record type to return by the runtime type name of the current
    ''' model. On error the current model is kept and the reply is returned for the caller to
    ''' inspect. On success the model is replaced by the server copy.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim RequestContext As New ServerRequestContext(ItemModelBase, _IncludeDependents)

        Dim ReplyContext = Await ViewModelProxyClient.GetServerItemAsync(ItemModelBase.GetType.Name,
                                                                RequestContext)
        If ReplyContext.ErrorFound Then
            Return ReplyContext
        End If

        Me.ItemModelBase = ReplyContext.GetItem(Of DLReceiptModel)

        Return ReplyContext
    End Function
End Class
