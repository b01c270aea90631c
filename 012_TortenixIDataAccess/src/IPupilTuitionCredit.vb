' Declares WCF operations on pupil tuition credits. They list the credits for a debtor Guid, fetch
' one credit by its own Guid, and save one credit with an UpdateContext. Every call takes a
' ConnectionContext.
Imports System.ServiceModel
Imports Tortenix.DataObject.Models
Imports Tortenix.Core
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IPupilTuitionCredit

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilTuitionCredits(ConnectionKey As ConnectionContext, Debtor As Guid) As List(Of tblPupilTuitionCredit)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub UpdatePupilTuitionCredit(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblPupilTuitionCredit As tblPupilTuitionCredit)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilTuitionCredit(ConnectionKey As ConnectionContext, TuitionCreditID As Guid) As tblPupilTuitionCredit
End Interface
