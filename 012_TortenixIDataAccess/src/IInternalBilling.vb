' Declares a WCF contract for internal billing: a processing run configured by many parameters,
' reads of billing records and their lines, an export-date update, saves of billing lists, a
' lookup, and helpers that fetch an activity rate or a resource quantity for a source Guid. Every
' operation takes a ConnectionContext first.
Option Strict On
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface IInternalBilling

    ''' <summary>
    ''' Every run setting is a separate parameter rather than a DTO. BillingPeriodYear is a Short,
    ''' and StartAcademicYearMonth and PaymentPeriod are Bytes, so values outside those types'
    ''' ranges cannot be sent.
    ''' </summary>
    <OperationContract(), _
DataObject.Operation(), _
Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function ProcessInternalBilling(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext,
        SchoolID As Guid, IncludeTuition As Boolean, IncludeInstrumentHire As Boolean,
        BillingTitle As String, ProcessDate As Date,
        BillingType As Guid, BillingPeriodYear As Short, BillingPeriod As Guid, todate As Date, VATCode As Guid,
        UserID As Guid, StartAcademicYearMonth As Byte, PaymentPeriod As Byte, incTeacherNameonSchoolInvoices As Boolean) As Integer


    ''' <summary>
    ''' ExportDate is Date?, so Nothing is a legal value on the wire; what it then selects is set by
    ''' the implementation.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetInternalBilling(ConnectionKey As ConnectionContext, ByVal ExportDate As Date?, ByVal OneRecordPerLine As Boolean) As List(Of Tortenix.DataObject.Models.tblInternalBilling)

    ''' <summary>
    ''' Unlike the other writes here, it takes no UpdateContext, only the connection and the date.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateInternalBillingExportDate(ConnectionKey As ConnectionContext, ExportDate As Date)

    ''' <summary>
    ''' Sends the internal billing list and the school billing list together in one message.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateInternalBilling(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext,
                             tblInternalBillingList As List(Of Tortenix.DataObject.Models.tblInternalBilling),
                             tblSchoolBillingList As List(Of Tortenix.DataObject.Models.tblSchoolBilling))

    <OperationContract(), _
        DataObject.Operation(), _
        Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function InternalBillingLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of Tortenix.DataObject.dtoInternalBillingLookup)


    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetActivityRateFromSource(ConnectionKey As ConnectionContext, SourceId As Guid, SourceType As Integer) As Tortenix.DataObject.Models.tblActivityRate

    <OperationContract(), _
        DataObject.Operation(), _
        Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetInternalBillingLines(ConnectionKey As ConnectionContext, InternalBillingID As Guid) As List(Of Tortenix.DataObject.Models.tblInternalBillingLine)

    ''' <summary>
    ''' Returns a Short, so quantities outside -32768 to 32767 cannot be carried.
    ''' </summary>
    <OperationContract(), _
       DataObject.Operation(), _
       Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetResourceQuantity(ConnectionKey As ConnectionContext, SourceID As Guid) As Short

End Interface
