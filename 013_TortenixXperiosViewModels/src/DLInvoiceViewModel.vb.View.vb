' Filtered collection views over the shared ledger and lookup lists, each tied to this invoice's
' current values such as TransID, PaymentSchedule, AcademicYear, InvoiceType and ShowRejected.
' Each getter builds a new view on every access.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceViewModel

	Private ReadOnly Property InvoiceTypeEnum_CollectionView As ICollectionView(Of KeyValuePair(Of DLInvoiceModel.InvoiceTypeEnum, String))

		Get

			' The source is keyed by the enum value, and the filter keeps only the entry equal to
			' the current InvoiceType, so the view holds at most one name.
			Return New BaseCollectionView(Of KeyValuePair(Of DLInvoiceModel.InvoiceTypeEnum, String))(GetType(DLInvoiceModel.InvoiceTypeEnum).ToReverseEnumDictionary) With {.FilterFunction = Function(x) x.Key = InvoiceType}
		End Get

	End Property

	Private ReadOnly Property ContactLedgerViewModelCollectionView As ICollectionView(Of IContactLedgerViewModel)

		Get

			' Keeps rows linked to this invoice by TransID or InvoiceTransID that are not deleted.
			' Invoice lines, adjustments, receipts and refunds always pass. Payments and card
			' payments pass unless their Status is R, which shows only when ShowRejected is True.
			' For example, a rejected Payment is hidden while ShowRejected is False. Invoice rows
			' never pass.
			Return New BaseCollectionView(Of IContactLedgerViewModel)(ContactLedgerViewModelCollection.VmList) With {.FilterFunction = Function(x) (x.TransID = TransID OrElse x.InvoiceTransID = TransID) AndAlso (x.ItemModelBase Is Nothing = True OrElse x.ItemModelBase.IsDeleted = False) AndAlso ((x.TransType = Models.ContactLedgerModel.TransTypeEnum.InvoiceLine OrElse (x.TransType = Models.ContactLedgerModel.TransTypeEnum.Payment AndAlso (x.Status <> "R" Or ShowRejected = True))) OrElse ((x.TransType = Models.ContactLedgerModel.TransTypeEnum.CardPayment AndAlso (x.Status <> "R" Or ShowRejected = True))) OrElse (x.TransType = Models.ContactLedgerModel.TransTypeEnum.Adjustment OrElse x.TransType = Models.ContactLedgerModel.TransTypeEnum.Receipt OrElse x.TransType = Models.ContactLedgerModel.TransTypeEnum.Refund)) _
																														 , .CollapseLevel = 2}
		End Get

	End Property

	Private ReadOnly Property PaymentScheduleViewModelCollectionView As ICollectionView(Of PaymentScheduleViewModel)

		Get

			Return New BaseCollectionView(Of PaymentScheduleViewModel)(ContactLedgerViewModelCollection.VmList) With {.FilterFunction = Function(x) x.PaymentSchedule = PaymentSchedule}

		End Get

	End Property

	Private ReadOnly Property RejectedPayment_CollectionView As ICollectionView(Of IContactLedgerViewModel)
		Get
			' Shows every R-status row linked to this invoice, whatever its type and whatever
			' ShowRejected is set to.
			Return New BaseCollectionView(Of IContactLedgerViewModel)(ContactLedgerViewModelCollection.VmList) With {.FilterFunction = Function(x) (x.TransID = TransID OrElse x.InvoiceTransID = TransID) AndAlso x.Status = "R"}
		End Get
	End Property

	Private ReadOnly Property AssociatedTransLoadedCollectionView As ICollectionView(Of IContactLedgerViewModel)

		Get

			' Matches only on TransID and not on InvoiceTransID, and leaves out the Invoice row
			' itself.
			Return New BaseCollectionView(Of IContactLedgerViewModel)(ContactLedgerViewModelCollection.VmList) With {.FilterFunction = Function(x) x.TransType <> Models.ContactLedgerModel.TransTypeEnum.Invoice AndAlso x.TransID = TransID}

		End Get

	End Property

	Private Function AcademicYearTermCollectionView(Of T As ILKBaseViewModel)() As ICollectionView(Of T)

		' The filter treats each item as an ILKAcademicYearTermViewModel and keeps those in the
		' current AcademicYear.
		Return New BaseCollectionView(Of T)(LKCollection.VmList) With {.FilterFunction = Function(x As ILKAcademicYearTermViewModel) x.AcademicYear = AcademicYear}

	End Function

	Private ReadOnly Property PaymentSchedule_CollectionView As ICollectionView(Of PaymentScheduleViewModel)

		Get

			Return New BaseCollectionView(Of PaymentScheduleViewModel)(ContactLedgerViewModelCollection.VmList) With {.FilterFunction = Function(x) x.PaymentSchedule = PaymentSchedule}

		End Get

	End Property

End Class

Public Enum DocumentNarrationOptionsEnum

	Previous

	Description

End Enum
