' Declares the WCF contract for creditors. A creditor is read by Guid or checked, saved singly or
' as a list, and found through one of two searches returning dtoCreditorLookup items. One search
' uses fixed name, post code, phone and business fields with a match type; the other uses a free
' column name and value.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface ICreditor

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetCreditor(ByVal ConnectionKey As ConnectionContext, ByVal Creditor As Guid) As tblCreditor

    ''' <summary>
    ''' Four search Strings (ReqLastName, ReqPostCode, ReqTelNo, ReqBusinessName) share one type and
    ''' sit next to each other, so swapping two still compiles. MatchType is an Integer whose values
    ''' the contract does not restrict.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function CreditorLK(ByVal ConnectionKey As ConnectionContext, ByVal CacheDate As Date, ByVal IncludeArchive As Boolean, ByVal ReqLastName As String, ByVal ReqPostCode As String, ByVal ReqTelNo As String, ByVal ReqBusinessName As String, ByVal MatchType As Integer) As List(Of dtoCreditorLookup)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateCreditor(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblCreditor As tblCreditor)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateCreditorList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal listCreditor As List(Of tblCreditor))

    ''' <summary>
    ''' Returns Object, so whatever comes back must be a type the data contract serializer knows, or
    ''' registered as a known type, for the reply to serialize.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function CheckCreditor(ByVal ConnectionKey As ConnectionContext, ByVal CreditorID As Guid) As Object

    ''' <summary>
    ''' CompareValue is Object, so the same known-type rule applies to the value the caller sends.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function CreditorLookup(ByVal ConnectionKey As ConnectionContext, ByVal IncludeArchive As Boolean, ByVal CompareColumnName As String, ByVal CompareValue As Object) As List(Of dtoCreditorLookup)

End Interface
