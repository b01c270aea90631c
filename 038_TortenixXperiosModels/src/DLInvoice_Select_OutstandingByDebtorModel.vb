Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' One row per outstanding invoice, with payment plan fields attached. The fields from
''' PaymentSchedule onward are nullable and stay Nothing unless filled.
''' </summary>
Public Class DLInvoice_Select_OutstandingByDebtorModel
    Inherits ListBaseModel

    <DataMember> Public Property TransID As Guid = Guid.NewGuid          'uniqueidentifier      NOT NULL
    <DataMember> Public Property TransNo As Integer = 0                  'int                   NOT NULL
    <DataMember> Public Property TransDate As Date = Date.Now            'datetime              NOT NULL
    ''' <summary>
    ''' Guid.Empty means no debtor has been set.
    ''' </summary>
    <DataMember> Public Property Debtor As Guid = Guid.Empty             'uniqueidentifier      NOT NULL
    <DataMember> Public Property TransValue As Decimal = 0.0             'money                 NOT NULL
    <DataMember> Public Property PaidValue As Decimal = 0.0              'money                 NOT NULL
    ''' <summary>
    ''' The model does not check length; Status allows 20 characters, OrderNo 16 and InvoiceHeading
    ''' 40.
    ''' </summary>
    <DataMember> Public Property Status As String = ""                   'varchar(20)           NOT NULL
    <DataMember> Public Property OrderNo As String = ""                  'varchar(16)           NOT NULL
    <DataMember> Public Property InvoiceHeading As String = ""           'varchar(40)           NOT NULL
    <DataMember> Public Property AcademicYear As Guid = Guid.Empty       'uniqueidentifier      NOT NULL
    <DataMember> Public Property InvoiceType As Byte = 0                 'tinyint               NOT NULL
    <DataMember> Public Property PaymentSchedule As Guid? = Nothing      'uniqueidentifier          NULL
    <DataMember> Public Property PaymentScheduleLine As Guid? = Nothing  'uniqueidentifier          NULL
    <DataMember> Public Property DueDate As Date? = Nothing              'date                      NULL
    ''' <summary>
    ''' Check HasValue before reading Amount or DueDate.
    ''' </summary>
    <DataMember> Public Property Amount As Decimal? = Nothing            'money                     NULL
    <DataMember> Public Property Narrative As String = Nothing           'varchar(255)              NULL
    <DataMember> Public Property PaymentScheduleLineStatus As String = Nothing 'varchar(20)         NULL
    <DataMember> Public Property FirstName As String = Nothing           'varchar(100)              NULL
    <DataMember> Public Property LastName As String = Nothing            'varchar(100)              NULL

End Class
