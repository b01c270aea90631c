''' <summary>
''' Holds one scheduled payment line: a nullable debtor, a schedule identifier, a date, a Decimal
''' amount and an installment option string, each exposed through a property that reads or writes
''' its field unchecked and is marked DataMember for serialization.
''' </summary>
Public Class Hire_FeeCalculation_PaymentScheduleModel
    Inherits Tortenix.Xperios.Core.BaseModel

    Private _Debtor As Nullable(Of Guid) = Nothing
    Private _PaymentSchedule As Guid = Guid.Empty
    ''' <summary>
    ''' Date.Now is evaluated by the field initializer for each new instance, so an instance whose
    ''' date is never assigned carries the local time of its construction rather than a fixed
    ''' sentinel.
    ''' </summary>
    Private _ScheduleDate As Date = Date.Now
    ''' <summary>
    ''' Decimal keeps base-10 amounts exact, so 10.10 stays 10.10 with no rounding drift.
    ''' </summary>
    Private _Amount As Decimal = 0
    Private _InstallmentOption As String = ""

    <System.Runtime.Serialization.DataMember()>
    Public Property Debtor As Nullable(Of Guid)
        Get
            Return _Debtor
        End Get
        Set(value As Nullable(Of Guid))
            _Debtor = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property PaymentSchedule As Guid
        Get
            Return _PaymentSchedule
        End Get
        Set(value As Guid)
            _PaymentSchedule = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property ScheduleDate As Date
        Get
            Return _ScheduleDate
        End Get
        Set(value As Date)
            _ScheduleDate = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property Amount As Decimal
        Get
            Return _Amount
        End Get
        Set(value As Decimal)
            _Amount = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property InstallmentOption As String
        Get
            Return _InstallmentOption
        End Get
        Set(value As String)
            _InstallmentOption = value
        End Set
    End Property
End Class
