Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class ApplicationLineViewModel
  Inherits ListModifyItemBaseViewModel

#Region "LK EnsureLoaded functions to reload LK's when customized via message"

  ''' <summary>
  ''' Fetches only when nothing is cached or the cached ID differs, so repeated calls for one ID
  ''' skip the server.
  ''' </summary>
  Public Async Function EnsureInvoiceLineTransID_DLInvoiceLineLKLoaded() As Task
    'If the lookup model has not been loaded
    'Or the true ID does not match the current ID that was used as the parameter to call
    'then call and store the new lookup model
    If m_InvoiceLineTransID_DLInvoiceLineLK Is Nothing _
       OrElse m_InvoiceLineTransID_DLInvoiceLineLK.ID <> InvoiceLineTransID Then

      ' Without an ID there is nothing to look up; .Value throws on Nothing.
      If Not InvoiceLineTransID.HasValue Then Exit Function
      Dim prox As New DLInvoiceLineProxy
      Dim mr = Await prox.DLInvoiceLineLookupItemAsync(InvoiceLineTransID.Value, False)
      If mr.Success = False Then
        ' The old cache stays and nothing is raised, so a later call retries.
        DisplayErrorMessage("Lookup DLInvoiceLine", mr.ErrorContext, Nothing) : Exit Function
      Else
        m_InvoiceLineTransID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = mr.Model}
        ' Raised after assignment so listeners read the new lookup.
        RaisePropertyChanged("InvoiceLineTransID_DLInvoiceLineLK")
        RaisePropertyChanged("InvoiceLineTransID_DisplayName")
        LookupPopulated("InvoiceLineTransID_DLInvoiceLineLK")
      End If
    End If
  End Function

#End Region

End Class
