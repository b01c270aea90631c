' Returns the inherited lookup view model typed as LKDLAdjustmentViewModel, for the VAT fallback
' reads.
#Region "ViewModel defintion"
Partial Public Class DLAdjustmentViewModel : Inherits ContactLedgerViewModel
	Public ReadOnly Property LKDLAdjustmentViewModel As LKDLAdjustmentViewModel
		Get
			Return MyBase.LKViewModel
		End Get
	End Property
End Class
#End Region
