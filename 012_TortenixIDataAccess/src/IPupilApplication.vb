' Declares WCF operations on pupil applications. They read an application by its own Guid, by
' pupil, or by a receipt together with its line number, and save one application.
' ProcessPupilApplicationInvoice takes pricing figures plus the application and billing period and
' returns a tblDLInvoice. Each call takes a ConnectionContext, and both writes also take an
' UpdateContext.
Imports System.ServiceModel
Imports Tortenix.Core
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IPupilApplication

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilApplication(ConnectionKey As ConnectionContext, PupilApplication As Guid) As tblPupilApplication

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilApplicationByPupil(ConnectionKey As ConnectionContext, PupilID As Guid) As List(Of tblPupilApplication)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilApplicationByReceipt(ConnectionKey As ConnectionContext, ReceiptID As Guid, ReceiptLineNo As Integer) As tblPupilApplication

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub UpdatePupilApplication(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblPupilApplication As tblPupilApplication)

	''' <summary>
	''' TotalCost, VatValue and GoodsValue are separate Decimal arguments that the caller supplies.
	''' ActivityID, PupilTuitionDetail, InvoiceSetID, Funding and Department are all Guids, so
	''' passing them in the wrong order still compiles.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function ProcessPupilApplicationInvoice(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, TotalCost As Decimal, InvoiceDate As Date, ActivityID As Guid, PupilTuitionDetail As Guid, VatValue As Decimal, GoodsValue As Decimal, tblPupilApplication As tblPupilApplication, tblBillingPeriod As tblBillingPeriod, InvoiceSetID As Guid, Funding As Guid, Department As Guid) As tblDLInvoice

End Interface
