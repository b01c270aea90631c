' Declares the pupil operations of a WCF service contract. A client calls them through a channel
' on IPupil, and each method marked OperationContract becomes a remote call whose arguments and
' results are serialized across the boundary. Every operation takes a ConnectionContext as its
' first argument. Every write except UpdatePupilUPN and UpdatePupilInfo also takes an
' UpdateContext, so callers need both before making those calls. WCF names each operation after
' its method, so a new member needs a name not already used in this contract.
Imports System.ServiceModel
Imports Tortenix.Core
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IPupil

#Region "Pupil Data"

	''' <summary>
	''' ds is passed ByVal and serialized to the service, so anything the service adds to it stays
	''' on the service side. DOB is a Date value type and cannot be Nothing, so a caller must always
	''' supply some date even when searching mainly by UPID.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function DoInternalPupilLookup(ConnectionKey As ConnectionContext, FirstName As String, LastName As String, DOB As Date, UPID As String, ds As DataSet) As DataSet

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupil(ConnectionKey As ConnectionContext, Pupil As Guid) As tblPupil

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilWithContact(ConnectionKey As ConnectionContext, Pupil As Guid) As tblPupil

	''' <summary>
	''' The tblPupil graph is serialized into the request, so the service works on its own copy, and
	''' any change it makes to the entity is not seen in the caller's instance.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub UpdatePupil(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblPupil As tblPupil)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetRelations(ConnectionKey As ConnectionContext, PupilID As Guid) As List(Of dtoPupilRelation)

	''' <summary>
	''' The three name-based lookups each return a single tblPupil and differ only in their
	''' criteria. This one uses name and DOB, the next adds AddressLine1 and PostCode, and
	''' GetPupilByNameAddress drops DOB. That last one is the form to use when no date of birth is
	''' known, because a Date argument cannot be left empty.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilByNameDOB(ConnectionKey As ConnectionContext, FirstName As String, LastName As String, DOB As Date) As tblPupil

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilByNameDOBAddress(ConnectionKey As ConnectionContext, FirstName As String, LastName As String, DOB As Date, AddressLine1 As String, PostCode As String) As tblPupil

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilByNameAddress(ConnectionKey As ConnectionContext, FirstName As String, LastName As String, AddressLine1 As String, PostCode As String) As tblPupil

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupils(ConnectionKey As ConnectionContext) As List(Of tblPupil)

	''' <summary>
	''' PupilNo is an Integer key, separate from the Guid taken by GetPupil and the UPID string
	''' taken by GetPupilByUPID, so a pupil can be fetched by any of these three identifiers.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilByPupilNo(ConnectionKey As ConnectionContext, PupilNo As Integer) As tblPupil

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilByUPID(ConnectionKey As ConnectionContext, UPID As String) As tblPupil

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilList(ConnectionKey As ConnectionContext, DebtorID As Guid) As List(Of dtoPupilLookup)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilNameLookup(ConnectionKey As ConnectionContext, Debtor As Guid) As List(Of dtoPupilNameLookup)

	''' <summary>
	''' Every search criterion is its own positional String parameter, and several are adjacent, so
	''' swapping ReqLastName and ReqFirstName still compiles. MatchType is a bare Integer, so caller
	''' and service must agree on its values.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function PupilLK(ConnectionKey As ConnectionContext, CacheDate As Date, IncludeArchive As Boolean, ReqLastName As String, ReqFirstName As String, ReqPostCode As String, ReqTelNo As String, MatchType As Integer) As List(Of dtoPupilLookup)

	''' <summary>
	''' PupilLK1 takes only the connection and returns dtoPupilLookup1 rather than dtoPupilLookup,
	''' so its results cannot be used where PupilLK results are expected.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function PupilLK1(ConnectionKey As ConnectionContext) As List(Of dtoPupilLookup1)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub UpdatePupilUPN(ConnectionKey As ConnectionContext, PupilId As Guid, UPN As String)

	''' <summary>
	''' UpdatePupilInfo passes each value as a plain String in fixed order, with no UpdateContext.
	''' Five adjacent strings mean a misordered call still compiles.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub UpdatePupilInfo(ConnectionKey As ConnectionContext, PupilId As Guid, UPN As String, FSM As String, SEN As String, LAC As String, Ethnicity As String)

	''' <summary>
	''' UpdatePupils and UpdatePupilList have the same parameter types under different operation
	''' names. Each is a separate operation, not an overload.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub UpdatePupils(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblPupils As List(Of tblPupil))

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub UpdatePupilSchool(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, PupilId As Guid, SchoolId As Guid, StartDate As DateTime)

	''' <summary>
	''' No pupil Guid is passed. The contacts are identified only by ContactIds, while the phone and
	''' address fields are single values rather than one per contact.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub UpdateRelations(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, HomeTelNo As String, AddressLine1 As String, AddressLine2 As String, Town As String, County As String, PostCode As String, ContactIds As List(Of Guid))

	''' <summary>
	''' Takes a whole tblPupil rather than a Guid as the record to check, and returns tblContact
	''' rows rather than tblPupil.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilDuplicates(ConnectionKey As ConnectionContext, tblPupilCheck As tblPupil) As List(Of tblContact)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetDuplicatePupilIds(ConnectionKey As ConnectionContext) As List(Of Guid)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilSchoolByPupil(ConnectionKey As ConnectionContext, Pupil As Guid) As tblPupilSchool

	''' <summary>
	''' Both arguments are Guids, so swapping PupilToKeep and PupilToMerge still compiles; callers
	''' must keep this order.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub MergePupils(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, PupilToKeep As Guid, PupilToMerge As Guid)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function CheckPupil(ConnectionKey As ConnectionContext, Pupil As Guid) As tblPupil

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function CheckPupilSchool(ConnectionKey As ConnectionContext, PupilId As Guid, SchoolId As Guid, checkDate As Date) As Integer

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilExtract(ConnectionKey As ConnectionContext, dtoExtractPupilParameters As dtoExtractPupilParameters) As dtoExtactResult

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilInfo(ConnectionKey As ConnectionContext) As List(Of tblPupil)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetAllPupilIDs(ConnectionKey As ConnectionContext) As List(Of Guid)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetSinglePupilLookup(ConnectionKey As ConnectionContext, PupilID As Guid) As dtoPupilLookup

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function DoInternalRedirectPupilLK(ConnectionKey As ConnectionContext, FirstName As String, LastName As String, DOB As Date, UPID As String, AddressLine1 As String, PostCode As String, ds As DataSet) As DataSet

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilCourses(ConnectionKey As ConnectionContext, PupilID As Guid, FromDate As DateTime, ToDate As DateTime) As List(Of dtoPupilCourse)

	''' <summary>
	''' CompareValue is typed Object, so the serializer must know its runtime type. Primitive values
	''' such as String, Integer or Date serialize directly, while other types have to be registered
	''' as known types or the call fails.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function PupilLookup(ConnectionKey As ConnectionContext, IncludeArchive As Boolean, CompareColumnName As String, CompareValue As Object) As List(Of dtoPupilLookup)

#End Region

	''' <summary>
	''' Returns a DataObjectLookupBase wrapper rather than the List returned by the other lookups in
	''' this contract.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function RelationshipTypeLK(ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoRelationshipTypeLookup)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub UpdatePupilList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, PupilList As List(Of tblPupil))

#Region "External Pupil"

	''' <summary>
	''' Looks the pupil up in the customer's external pupil database (the DSN and view of the
	''' education parameters) for the signed-in domain user. As with DoInternalPupilLookup only
	''' the returned DataSet carries results back.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function DoExternalPupilLookup(ConnectionKey As ConnectionContext, DomainLoginID As String, FirstName As String, LastName As String, DOB As Date, UPID As String, Gender As String, Postcode As String, ds As DataSet) As DataSet

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub UpdateExternalPupils(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, ExternalPupilList As List(Of tblExternalPupil))

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub RemoveExternalPupils(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext)

	''' <summary>
	''' Takes many UPID strings in one request and returns a list, so a batch of pupils is fetched
	''' in a single round trip.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetExternalPupilByUPIDList(ConnectionKey As ConnectionContext, UPIDList As List(Of String)) As List(Of tblExternalPupil)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetExternalPupilIDs(ConnectionKey As ConnectionContext) As List(Of Guid)

	''' <summary>
	''' ExternalPupilIDList has the same List(Of Guid) type that GetExternalPupilIDs returns, so
	''' that result can be passed here directly.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub SyncExternalPupilIDs(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, ProcessDate As Date, ExternalPupilIDList As List(Of Guid))
#End Region


	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilReportList(ConnectionKey As ConnectionContext, PupilID As Guid) As List(Of dtoPupilReport)

	''' <summary>
	''' Keyed by a PupilProvision Guid rather than a pupil Guid, unlike GetPupilReportList above.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetReportPupilProvisionLevelList(ConnectionKey As ConnectionContext, PupilProvision As Guid) As List(Of tblReportPupilProvisionLevel)
End Interface
