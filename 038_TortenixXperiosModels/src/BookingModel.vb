' Holds one serializable booking: header details such as status, payer, payment and consent flags,
' plus lists of booking lines and pupils. The two Add methods create a child stamped with the
' booking's current BookingID and append it, so BookingID should be final before children are
' added.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class BookingModel
    Inherits ListBaseModel

    <DataMember>
    Public Property BookingID As Guid = Guid.NewGuid()

    <DataMember>
    Public Property BookingDateTime As Date = Date.Now

    <DataMember>
    Public Property ZendevioContactID As Guid? = Nothing

    ''' <summary>
    ''' Defaults to "D", the Completed code below, so a new booking counts as completed until set
    ''' otherwise; the property accepts any string.
    ''' </summary>
    <DataMember>
    Public Property BookingStatus As String = "D"
    Public Class BookingStatusEnum
        Public Const Completed As String = "D"
        Public Const Pending As String = "P"
        Public Const ThirdParty As String = "T"
    End Class
    <DataMember>
    Public Property BookingType As String = ""

    <DataMember>
    Public Property Booker As Guid? = Nothing

    <DataMember>
    Public Property BookerEmail As String = ""

    <DataMember>
    Public Property Debtor As Guid? = Nothing

    <DataMember>
    Public Property BookingRef As String = ""

    <DataMember>
    Public Property PaidAmount As Decimal = 0

    <DataMember>
    Public Property InterestSource As Guid? = Nothing

    <DataMember>
    Public Property BookingNo As Integer = 0

    <DataMember>
    Public Property PaymentOptionNo As Integer = 0

    <DataMember>
    Public Property IPAddress As String = ""

    <DataMember>
    Public Property GAAsked As Boolean = False

    <DataMember>
    Public Property GAAgreed As Boolean = False

    <DataMember>
    Public Property CreditAccount As Boolean = False

    <DataMember>
    Public Property BookingLineModels As New List(Of BookingLineModel)

    <DataMember>
    Public Property BookingPupilModels As New List(Of BookingPupilModel)

    ''' <summary>
    ''' Returns the same instance that was appended, so the caller fills in its remaining fields
    ''' afterwards.
    ''' </summary>
    Public Function AddBookingLine() As BookingLineModel
        Dim _BookingLineModel As New BookingLineModel
        _BookingLineModel.BookingID = Me.BookingID
        Me.BookingLineModels.Add(_BookingLineModel)
        Return _BookingLineModel
    End Function

    Public Function AddBookingPupil() As BookingPupilModel
        Dim _BookingPupilModel As New BookingPupilModel
        _BookingPupilModel.BookingID = Me.BookingID
        Me.BookingPupilModels.Add(_BookingPupilModel)
        Return _BookingPupilModel
    End Function

End Class
