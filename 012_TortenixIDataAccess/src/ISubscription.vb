' Declares the service contract for subscriptions, their members and subscription applications.
' The ServiceContract and OperationContract attributes expose it over WCF. Every operation takes a
' ConnectionContext first, and every write also takes an UpdateContext, so a client reads an
' entity, changes it and sends it back with both contexts. Each operation carries the same two
' custom attributes, so they apply uniformly across the whole interface.
Imports System.ServiceModel
Imports Tortenix
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface ISubscription


#Region "tblSubscription"

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetSubscription(ConnectionKey As ConnectionContext,
                             Subscription As Guid) As tblSubscription

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateSubscription(ConnectionKey As ConnectionContext,
                           UpdateContext As UpdateContext,
                           tblSubscription As tblSubscription)

#End Region

#Region "tblSubscriptionMember"

    ''' <summary>
    ''' Looks up one member row by the combination of subscription, pupil and billing type, so all
    ''' three Guids are needed. GetSubscriptionMembers and GetPupilSubscription each return lists
    ''' keyed by only one of these.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetSubscriptionMember(ConnectionKey As ConnectionContext,
                                   SubscriptionID As Guid,
                                   PupilId As Guid,
                                   BillingType As Guid) As tblSubscriptionMember
#End Region

#Region "tblSubscriptionApplication"

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function SubscriptionLK(ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoSubscriptionLookup)

    ''' <summary>
    ''' Takes a whole list under a single UpdateContext, unlike UpdateSubscription, which sends one
    ''' row per call.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateSubscriptionList(ConnectionKey As ConnectionContext,
                               UpdateContext As UpdateContext,
                                 listSubscription As List(Of tblSubscription))

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetSubscriptionMembers(ConnectionKey As ConnectionContext,
                           Subscription As Guid) As List(Of tblSubscriptionMember)

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetPupilSubscription(ConnectionKey As ConnectionContext,
                                  PupilID As Guid) As List(Of tblSubscriptionMember)

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetSubscriptionsByBillingType(ConnectionKey As ConnectionContext,
                                  BillingType As Guid) As List(Of tblSubscription)


    ''' <summary>
    ''' Takes a single Guid, here named SubscriptionID, and returns one member rather than the list
    ''' that GetSubscriptionMembers returns for a subscription.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetSubscriptionMemberByMemberID(ConnectionKey As ConnectionContext,
                                          SubscriptionID As Guid) As tblSubscriptionMember


    ''' <summary>
    ''' This is the only operation in this contract that takes a tblSubscriptionApplication, and no
    ''' read for that type is declared here.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateSubscriptionApplication(ConnectionKey As ConnectionContext,
                           UpdateContext As UpdateContext,
                           tblSubscriptionApplication As tblSubscriptionApplication)


#End Region


End Interface
