' Keeps a debtor lookup view model on the refund view model and exposes its display name
' read-only, alongside a field for the refund's child line collection.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLRefundViewModel
  Inherits ContactLedgerViewModel


  Private m_Debtor_DebtorLK As LKDebtorViewModel

  ''' <summary>
  ''' Yields an empty string, not Nothing, while no debtor lookup is held.
  ''' </summary>
  Public ReadOnly Property Debtor_DisplayName As String
    Get
      'Check if we have a display field 
      If Me.m_Debtor_DebtorLK IsNot Nothing Then
        Return Me.m_Debtor_DebtorLK.DisplayName
      Else
        Return String.Empty
      End If
    End Get
  End Property



#Region "Child Records"
  Private m_DLRefundLineViewModelCollection As DLRefundLineViewModelCollection

#End Region


End Class
