' Declares a WCF contract for journals: reads of one journal by TransId, single and list saves
' that also take an UpdateContext, and a direct-debit journal lookup. Every operation takes a
' ConnectionContext first.
Option Strict On
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface IJournal

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetJournal(ConnectionKey As ConnectionContext, ByVal TransId As System.Guid) As Tortenix.DataObject.Models.tblJournal

    ''' <summary>
    ''' Has the same parameter and return types as GetJournal; only the operation name distinguishes
    ''' the two.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetDDJournal(ConnectionKey As ConnectionContext, ByVal TransId As System.Guid) As Tortenix.DataObject.Models.tblJournal

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateJournal(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblJournal As Tortenix.DataObject.Models.tblJournal)

    ''' <summary>
    ''' List form of UpdateJournal, sending all journals in one message.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateJournalList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listJournal As List(Of Tortenix.DataObject.Models.tblJournal))

    ''' <summary>
    ''' Returns a plain list of dtoJournalLookup rather than the DataObjectLookupBase wrapper that
    ''' the other lookups use.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function DirectDebitJournalLookup(ConnectionKey As ConnectionContext) As List(Of Tortenix.DataObject.dtoJournalLookup)

End Interface
