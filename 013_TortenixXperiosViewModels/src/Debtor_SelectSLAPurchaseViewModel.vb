Option Strict On
Option Explicit On
''----------------------------------------------------------------------
'' File Name	:	Debtor_SelectSLAPurchaseViewModel.vb
'' Path     : %sourceRoot%\CoreSystem\Maintenance\Debtor_SelectSLAPurchaseViewModel.vb
'' 
'' Contains the class file for the Debtor_SelectSLAPurchase View Model
''----------------------------------------------------------------------

Partial Public Class Debtor_SelectSLAPurchaseViewModel

  Private _FinancialYearNo As Integer

  ''' <summary>
  ''' Plain stored value held only in this view model, not in ItemModel. Setting it raises no
  ''' change notification and marks nothing modified.
  ''' </summary>
  Public Property FinancialYearNo() As Integer
    Get
      Return _FinancialYearNo
    End Get
    Set(ByVal value As Integer)
      _FinancialYearNo = value
    End Set
  End Property

End Class
