' Holds one dated installment of a group member's payment schedule: the debtor, the schedule key,
' the date, the amount and the installment option, each as a plain serializable property with no
' logic.
#Region " Namespaces "

Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

#End Region

Public Class GroupMember_FeeCalculation_PaymentScheduleModel
    Inherits BaseModel

#Region " Properties "
#Region " Data "
    Private _Debtor As Guid? = Nothing
    <DataMember()>
    Public Property Debtor() As Guid?
        Get
            Return Me._Debtor
        End Get
        Set(value As Guid?)
            Me._Debtor = value
        End Set
    End Property

    ''' <summary>
    ''' Not nullable, so an unset schedule reads as Guid.Empty rather than Nothing.
    ''' </summary>
    Private _PaymentSchedule As Guid = Guid.Empty
    <DataMember()>
    Public Property PaymentSchedule() As Guid
        Get
            Return Me._PaymentSchedule
        End Get
        Set(value As Guid)
            Me._PaymentSchedule = value
        End Set
    End Property

    ''' <summary>
    ''' Initialised to Date.Now when the instance is built, so an unset date holds the local
    ''' creation time, not Date.MinValue.
    ''' </summary>
    Private _ScheduleDate As Date = Date.Now
    <DataMember()>
    Public Property ScheduleDate() As Date
        Get
            Return Me._ScheduleDate
        End Get
        Set(value As Date)
            Me._ScheduleDate = value
        End Set
    End Property

    ''' <summary>
    ''' Decimal keeps money amounts exact; the default is zero.
    ''' </summary>
    Private _Amount As Decimal = Decimal.Zero
    <DataMember()>
    Public Property Amount() As Decimal
        Get
            Return Me._Amount
        End Get
        Set(value As Decimal)
            Me._Amount = value
        End Set
    End Property

    Private _InstallmentOption As String = ""
    <DataMember()>
    Public Property InstallmentOption() As String
        Get
            Return Me._InstallmentOption
        End Get
        Set(ByVal value As String)
            Me._InstallmentOption = value
        End Set
    End Property

#End Region
#End Region
End Class
