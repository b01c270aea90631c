' Declares the WCF contract for debtors. It covers fetching tblDebtor records by Guid, account
' number, name and address or ZendevioContactID; saving single records and lists; letter
' generation; payment-interface records; relation updates; duplicate detection and merging;
' extracts; lookups; and remission records. Reads take a ConnectionContext plus keys or parameter
' objects. Every Update operation and MergeDebtors also take an UpdateContext, but CreateLetters
' and CreateExternalLetters do not. GetDuplicateDebtorIds returns Guids, and MergeDebtors takes
' two debtor Guids plus a CustomerNo.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IDebtor

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GettblDebtorList(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of Models.tblDebtor)

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDebtor(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal Debtor As Guid) As Models.tblDebtor

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDebtorByAccountNo(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal AccountNo As String) As Models.tblDebtor

    ''' <summary>
    ''' Its signature matches GetDebtor except for the name, so any difference lies only in what the
    ''' service fills in.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDebtorWithContact(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal Debtor As Guid) As Models.tblDebtor

    ''' <summary>
    ''' Returns just a String for a debtor Guid, so a caller that needs only the name does not
    ''' receive a tblDebtor.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDebtorName(ConnectionKey As ConnectionContext, debtor As Guid) As String

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateDebtor(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, tblDebtor As Models.tblDebtor)

    ''' <summary>
    ''' Besides TransId, IncludeProcessed is the only filter the caller can set.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDebtorPaymentInterface(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal TransId As Guid, ByVal IncludeProcessed As Boolean) As List(Of Models.tblDebtorPaymentInterface)

    ''' <summary>
    ''' Returns a List(Of Date), not letters. SchoolLetters is the same flag CreateLetters takes,
    ''' and DebtorsExternalLettersLK pairs with CreateExternalLetters, which has no such flag.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function DebtorsLettersLK(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal SchoolLetters As Boolean) As List(Of Date)

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function DebtorsExternalLettersLK(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of Date)

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateDebtorPaymentInterface(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal tblDebtorPaymentInterface As Models.tblDebtorPaymentInterface)

    ''' <summary>
    ''' Sends the payment-interface record together with its tblPayslip and tblLedgerAllocation
    ''' lists in one request, so all three reach the service in the same call.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateDebtorPaymentInterfaceWithReceipts(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal tblDebtorPaymentInterface As Models.tblDebtorPaymentInterface, ByVal tblPayslipList As List(Of Models.tblPayslip), ByVal tblLedgerAllocationList As List(Of Models.tblLedgerAllocation))

    ''' <summary>
    ''' Takes no UpdateContext and returns nothing. It is still a WCF request-reply Sub, so the
    ''' caller waits for it to finish and receives any fault.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub CreateLetters(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal LetterDate As Date, BillingType As Guid, ByVal SchoolLetters As Boolean)

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub CreateExternalLetters(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal LetterDate As Date)

    ''' <summary>
    ''' Keyed by PupilID rather than a debtor Guid, and it returns dtoPupilPayer items, not
    ''' tblDebtor records.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDebtorList(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal PupilID As Guid) As List(Of dtoPupilPayer)

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateDebtorList(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal tblDebtors As List(Of Models.tblDebtor))

    ''' <summary>
    ''' All five search values are Strings, and the result is a single tblDebtor rather than a list.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDebtorByNameAddress(ByVal ConnectionKey As DataObject.ConnectionContext, Title As String, FirstName As String, LastName As String, AddressLine1 As String, PostCode As String) As Models.tblDebtor

    ''' <summary>
    ''' All extract settings travel in one dtoExtractPayerParameters object, so members can be added
    ''' to that type without changing this signature.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDebtorExtract(ByVal ConnectionKey As DataObject.ConnectionContext, dtoExtractPayerParameters As dtoExtractPayerParameters) As dtoExtactResult

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetRelations(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal Debtor As Guid) As List(Of dtoPupilRelation)

    ''' <summary>
    ''' Takes one set of telephone and address Strings together with a list of ContactIds, so
    ''' several contacts are covered by a single call.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateRelations(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal HomeTelNo As String, ByVal AddressLine1 As String, ByVal AddressLine2 As String, ByVal Town As String, ByVal County As String, ByVal PostCode As String, ContactIds As List(Of Guid))

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDuplicateDebtorIds(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of Guid)

    ''' <summary>
    ''' Both debtors are plain Guids, so the types do not tell the one kept from the one merged.
    ''' Callers must keep the parameter order.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub MergeDebtors(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal CustomerNo As Integer, ByVal DebtorToKeep As Guid, ByVal DebtorToMerge As Guid)

    ''' <summary>
    ''' Its signature matches GetDebtor except for the name.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function CheckDebtor(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal Debtor As Guid) As Models.tblDebtor

    ''' <summary>
    ''' Takes a whole tblDebtor rather than a Guid, and returns tblContact items, not debtors.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDebtorDuplicates(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal tblDebtor As Models.tblDebtor) As List(Of Models.tblContact)

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDebtorSummary(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal DebtorID As Guid, ByVal OnlyPupils As Boolean) As dtoPayerSummary

    ''' <summary>
    ''' CompareValue is typed Object, so any value sent must be a type the WCF serializer knows.
    ''' CompareColumnName is a String, so the column choice is checked by the service, not the
    ''' compiler.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function DebtorLookup(ByVal ConnectionKey As DataObject.ConnectionContext, IncludeArchive As Boolean, Classification As Integer, CompareColumnName As String, CompareValue As Object) As List(Of dtoDebtorLookup)

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetAllDebtorIDs(ConnectionKey As ConnectionContext) As List(Of Guid)

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDebtorIDsWithOutstandingLedgerItems(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of Guid)

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDebtorByZendevioID(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal ZendevioContactID As Guid) As Models.tblDebtor

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDebtorRemissions(ConnectionKey As ConnectionContext, ByVal Debtor As Guid) As List(Of Models.tblDebtorRemission)

    ''' <summary>
    ''' Debtor is Nullable(Of Guid), unlike in GetDebtorRemissions, so a call may pass Nothing.
    ''' RemissionType is a single Char.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDebtorRemission(ConnectionKey As ConnectionContext, ByVal Debtor As Nullable(Of Guid), RemissionType As Char) As Models.tblDebtorRemission

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateDebtorRemissions(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, DebtorRemissions As List(Of Models.tblDebtorRemission))

End Interface
