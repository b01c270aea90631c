' Carries one imported invoice row, tied to a debtor by Guid, with paid and total values; academic
' year and invoice type are nullable.
Option Strict On

Public Class ImportInvoice
    Implements IImportLinkedList

    Public Property TransID As Guid
    Public Property TransNo As Integer
    Public Property TransDate As Date
    Public Property Debtor As Guid
    Public Property TransValue As Decimal
    Public Property PaidValue As Decimal
    Public Property Status As String
    Public Property OrderNo As String
    Public Property InvoiceHeading As String
    Public Property AcademicYear As Guid?
    Public Property InvoiceType As Byte?
End Class
