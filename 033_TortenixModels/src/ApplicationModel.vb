' Holds one application's booking, pricing, card-payment and instalment-schedule data as a
' serializable model, together with its child line items. Scalar properties start at empty
' strings, zeros or Nothing, so a fresh instance is blank apart from its generated ID and creation
' time. AddApplicationLine is the one piece of behaviour: it creates a line, ties it to this
' application's ID and stores it in ApplicationLineModels.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class ApplicationModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Each new instance gets its own Guid. AddApplicationLine copies this value into every line it
    ''' creates, so any replacement ID should be assigned before lines are added; lines added
    ''' earlier keep the old value.
    ''' </summary>
    <DataMember> Public Property ApplicationID As Guid = Guid.NewGuid
    ''' <summary>
    ''' Date.Now is the local clock time at construction, not UTC.
    ''' </summary>
    <DataMember> Public Property ApplicationDateTime As DateTime = Date.Now
    <DataMember> Public Property ApplicationStatus As String = ""
    <DataMember> Public Property ApplicationStages As String = ""
    ''' <summary>
    ''' Guid? references stay Nothing until a related record is linked, which keeps "not set" apart
    ''' from any real Guid.
    ''' </summary>
    <DataMember> Public Property ZendevioContactID As Guid? = Nothing
    <DataMember> Public Property Booker As Guid? = Nothing
    <DataMember> Public Property BookerEmail As String = ""
    <DataMember> Public Property Debtor As Guid? = Nothing
    <DataMember> Public Property ApplicationRef As String = ""
    <DataMember> Public Property TransValue As Decimal = 0.0
    <DataMember> Public Property PaidAmount As Decimal = 0.0
    <DataMember> Public Property Cost As Decimal = 0.0
    <DataMember> Public Property GoodsValue As Decimal = 0.0
    <DataMember> Public Property VATValue As Decimal = 0.0
    <DataMember> Public Property PaymentStatus As String = ""
    <DataMember> Public Property InterestSource As Guid? = Nothing
    <DataMember> Public Property ExternallySelectedActivity As Boolean = False
    ''' <summary>
    ''' Assigning Nothing to an Integer gives its default of 0, so ApplicationNo starts at 0, just
    ''' like PaymentOptionNo.
    ''' </summary>
    <DataMember> Public Property ApplicationNo As Integer = Nothing
    <DataMember> Public Property Provider As String = ""
    <DataMember> Public Property SecurityKey As String = ""
    <DataMember> Public Property AuthorisationCode As String = ""
    <DataMember> Public Property Last4Digits As String = ""
    <DataMember> Public Property CardType As String = ""
    <DataMember> Public Property Expires As String = ""
    <DataMember> Public Property PaymentTransactionRef As String = ""
    <DataMember> Public Property IsProxyEntry As Boolean = False
    <DataMember> Public Property PaymentTransaction As Guid? = Nothing
    'Schedule
    <DataMember> Public Property PaymentOptionNo As Integer = 0
    ' hide first payment date, first payment is taken from payment transaction
    <DataMember> Public Property PaymentDate2 As Nullable(Of Date) = Nothing
    ''' <summary>
    ''' Each PaymentDateN pairs by number with PaymentN below. Numbers 2 through 12 give room for
    ''' eleven scheduled instalments after the first.
    ''' </summary>
    <DataMember> Public Property PaymentDate3 As Nullable(Of Date) = Nothing
    <DataMember> Public Property PaymentDate4 As Nullable(Of Date) = Nothing
    <DataMember> Public Property PaymentDate5 As Nullable(Of Date) = Nothing
    <DataMember> Public Property PaymentDate6 As Nullable(Of Date) = Nothing
    <DataMember> Public Property PaymentDate7 As Nullable(Of Date) = Nothing
    <DataMember> Public Property PaymentDate8 As Nullable(Of Date) = Nothing
    <DataMember> Public Property PaymentDate9 As Nullable(Of Date) = Nothing
    <DataMember> Public Property PaymentDate10 As Nullable(Of Date) = Nothing
    <DataMember> Public Property PaymentDate11 As Nullable(Of Date) = Nothing
    <DataMember> Public Property PaymentDate12 As Nullable(Of Date) = Nothing
    ' hide first payment, first payment is taken from payment transaction
    <DataMember> Public Property Payment2 As Decimal = 0.0
    <DataMember> Public Property Payment3 As Decimal = 0.0
    <DataMember> Public Property Payment4 As Decimal = 0.0
    <DataMember> Public Property Payment5 As Decimal = 0.0
    <DataMember> Public Property Payment6 As Decimal = 0.0
    <DataMember> Public Property Payment7 As Decimal = 0.0
    <DataMember> Public Property Payment8 As Decimal = 0.0
    <DataMember> Public Property Payment9 As Decimal = 0.0
    <DataMember> Public Property Payment10 As Decimal = 0.0
    <DataMember> Public Property Payment11 As Decimal = 0.0
    <DataMember> Public Property Payment12 As Decimal = 0.0
    <DataMember> Public Property CardTransaction As Guid? = Nothing
    <DataMember> Public Property CardSchedule As Guid? = Nothing
    <DataMember> Public Property InvoiceTransID As Guid? = Nothing


    <DataMember> Public Property IPAddress As String = ""

    ''' <summary>
    ''' The list is created with the instance, so AddApplicationLine can append to it without a null
    ''' check.
    ''' </summary>
    <DataMember> Public Property ApplicationLineModels As New List(Of ApplicationLineModel)

    ''' <summary>
    ''' Builds an empty ApplicationLineModel, stamps it with the current ApplicationID, appends it
    ''' to ApplicationLineModels and returns it so the caller can fill it in place.
    ''' </summary>
    Public Function AddApplicationLine() As ApplicationLineModel
        Dim applicationSiteModel As New ApplicationLineModel
        applicationSiteModel.ApplicationID = Me.ApplicationID
        ApplicationLineModels.Add(applicationSiteModel)
        Return applicationSiteModel
    End Function

End Class
