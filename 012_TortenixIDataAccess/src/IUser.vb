' Declares the user service contract: user reads by Guid and by login strings, a lookup, user and
' settings writes, and customer-level operations that resolve live connection details and send
' notification emails. Most customer-level operations take no ConnectionContext and instead
' receive plain arguments such as a customer number, configuration objects or a connection string.
' Each Send operation returns a Boolean and hands back a Result string through a ByRef parameter,
' which WCF carries back to the caller in the reply.
Imports System.ServiceModel
Imports Tortenix
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface IUser

#Region "tblUser"

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetUser(ConnectionKey As ConnectionContext,
                     UserID As Guid) As tblUser

    ''' <summary>
    ''' LoginID, DomainLoginID and the Zendevio email are separate string lookups. Each returns
    ''' one tblUser.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetUserByLoginID(ConnectionKey As ConnectionContext,
                              LoginID As String) As tblUser

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetUserByDomainLoginID(ConnectionKey As ConnectionContext,
                            DomainLoginID As String) As tblUser

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function UserLK(ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoUserLookup)

    ''' <summary>
    ''' Has the same signature as GetUser: a user Guid in and one tblUser out.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function CheckUser(ConnectionKey As ConnectionContext,
                       UserID As Guid) As tblUser

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateUser(ConnectionKey As ConnectionContext,
                    UpdateContext As UpdateContext,
                    tblUser As tblUser)

#End Region

#Region "tblUserSettings"

    ''' <summary>
    ''' Takes a whole tblUser, the same type UpdateUser takes, rather than a separate settings type.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateUserSettings(ConnectionKey As ConnectionContext,
                   UpdateContext As UpdateContext,
                   tblUser As tblUser)
#End Region

#Region "User/CustomerMapping"

    ''' <summary>
    ''' Needs no ConnectionContext, because the customer number alone selects the live connection
    ''' key, which is returned as a Guid.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetLiveConnectionKey(CustomerNo As Integer) As Guid

    ''' <summary>
    ''' Takes the same input as GetLiveConnectionKey but returns the connection string instead of
    ''' the key.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetLiveConnectionString(CustomerNo As Integer) As String


    ''' <summary>
    ''' Result is ByRef, so the service can write a message into it that reaches the caller
    ''' alongside the Boolean.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function SendWorldPayCallbackEmail(callback As String, ByRef Result As String) As Boolean


    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
        Function SendPaymentFailureNotification(errorContext As String,
                                                ByRef Result As String) As Boolean


    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function SendLiveParentChangeNotification(OldDetails As String,
                                              NewDetails As String,
                                              dtoConfiguration As dtoConfiguration,
                                              ByRef Result As String) As Boolean


    ''' <summary>
    ''' Every detail of the confirmation arrives as an argument, including the portal parameters and
    ''' configuration, because no ConnectionContext is passed.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function SendLiveParentCivicaPaymentConfirmation(shopperAddress As String,
                                              shopperName As String,
                                              dtoConfiguration As dtoConfiguration,
                                              tblParameterPortal As tblParameterPortal,
                                              invoiceNo As Integer,
                                              iconRef As String,
                                              paymentAmt As Decimal,
                                              ByRef Result As String) As Boolean


    ''' <summary>
    ''' Connects through the explicit CustomerCloudConnectionString rather than a ConnectionContext.
    ''' Result sits before listEnrolments in the parameter order, so positional callers must pass it
    ''' second to last.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function SendLiveParentEmail(CustomerCloudConnectionString As String,
                                 Email As String,
                                 FirstName As String,
                                 dtoConfiguration As dtoConfiguration,
                                 CustomerNo As Integer,
                                 isInitialRegistration As Boolean,
                                 tblParameterPortal As tblParameterPortal,
                                 ByRef Result As String,
                                 listEnrolments As List(Of dtoEnrolmentItem)) As Boolean


    ''' <summary>
    ''' Result is ByRef and sits in the middle of the parameter list, followed by customerNo.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function SendLiveParentPasswordResetLink(environment As String, email As String, zendevioID As Guid, ByRef Result As String, customerNo As Integer) As Boolean


    ''' <summary>
    ''' Returns only the email string, not a tblUser, unlike the other login-based lookups.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetUserEmailByDomainLoginID(ConnectionKey As ConnectionContext, UserLoginID As String) As String

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetUserByZendevioLogin(ConnectionKey As ConnectionContext, Email As String) As tblUser

    ''' <summary>
    ''' Takes the domain login, computer name and error message of a failed login and returns
    ''' nothing.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub LogInvalidLogIn(ConnectionKey As ConnectionContext, DomainLogIn As String, ComputerName As String, ErrorMessage As String)

#End Region

End Interface
