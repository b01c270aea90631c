' Carries one payslip line for serialization, tying a value to an invoice, an account, a pupil and
' a debtor.
Imports System.Runtime.Serialization

Namespace ExternalSync
<DataContract()>
Public Class dtoPayslipLine

    <DataMember()>
    Public Property TransId As Guid

    <DataMember()>
    Public Property TransDate As Date


    'General Ledger source code 020
    <DataMember()>
    Public Property PayslipNo As String

    <DataMember()>
    Public Property InvoiceId As Guid

    <DataMember()>
    Public Property AccountNo As Guid


    'Claim value which may be different from the payslip total
    <DataMember()>
    Public Property TransValue As Decimal


    <DataMember()>
    Public Property TransLineNo As Integer

    ''' <summary>
    ''' Held as a plain Integer with no range check in this class.
    ''' </summary>
    <DataMember()>
    Public Property ReceiptType As Integer

    ''' <summary>
    ''' Both nullable members may arrive as Nothing, so check HasValue before reading Value.
    ''' </summary>
    <DataMember()> Public Property PaySlipDate As Nullable(Of Date)
    <DataMember()> Public Property LedgerCodeID As Nullable(Of Guid)

    <DataMember()>
    Public Property dtoPupil As dtoPupil

    <DataMember()>
    Public Property dtoDebtor As dtoDebtor

End Class
End Namespace
