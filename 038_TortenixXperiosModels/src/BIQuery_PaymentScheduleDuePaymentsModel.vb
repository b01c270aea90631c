' Holds one row of a BI query result for a scheduled card payment that is due. The row carries the
' amount, the card and customer references, the customer's name, address and phone, card details,
' the attempt count and the due date. It adds only data-contract-marked auto properties to
' BIQueryBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class BIQuery_PaymentScheduleDuePaymentsModel
    Inherits BIQueryBaseModel

    <DataMember()>
    Public Property Amount As Decimal = 0

    <DataMember()>
    Public Property CardTransRef As String = ""

    <DataMember()>
    Public Property CustomerRef As String = ""

    <DataMember()>
    Public Property Title As String = ""

    <DataMember()>
    Public Property LastName As String = ""

    <DataMember()>
    Public Property FirstName As String = ""

    <DataMember()>
    Public Property AddressLine1 As String = ""

    <DataMember()>
    Public Property AddressLine2 As String = ""

    <DataMember()>
    Public Property Town As String = ""

    <DataMember()>
    Public Property County As String = ""

    <DataMember()>
    Public Property PostCode As String = ""

    <DataMember()>
    Public Property LandLine1 As String = ""

    <DataMember()>
    Public Property CardType As String = ""

    <DataMember()>
    Public Property Last4Digits As String = ""

    ''' <summary>
    ''' Attempts is a Byte, so it holds 0 to 255, and converting a larger value into it raises an
    ''' overflow exception.
    ''' </summary>
    <DataMember()>
    Public Property Attempts As Byte = 0

    ''' <summary>
    ''' DueDate defaults to the local time at which the instance is created.
    ''' </summary>
    <DataMember()>
    Public Property DueDate As DateTime = DateTime.Now

    ''' <summary>
    ''' Expires is held as text rather than a date, so its format is whatever the filling code
    ''' supplies.
    ''' </summary>
    <DataMember()>
    Public Property Expires As String = ""

End Class
