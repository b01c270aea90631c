Imports Tortenix.Xperios.Core

''' <summary>
''' One instalment line of a payer's schedule. As in the line model, TransID defaults to a fresh
''' random Guid, while the schedule and line ids default to Guid.Empty.
''' </summary>
Public Class DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleModel
    Inherits BaseModel

    Public Sub New()

    End Sub

#Region " Entity Property: TransID                                                "

    Dim _TransID As Guid = Guid.NewGuid

    <Runtime.Serialization.DataMember>
    Public Property TransID() As Guid
        Get
            Return _TransID
        End Get
        Set(ByVal value As Guid)
            _TransID = value
        End Set
    End Property

#End Region

#Region " Entity Property: PaymentSchedule                                                "

    Dim _PaymentSchedule As Guid = Guid.Empty

    <Runtime.Serialization.DataMember>
    Public Property PaymentSchedule() As Guid
        Get
            Return _PaymentSchedule
        End Get
        Set(ByVal value As Guid)
            _PaymentSchedule = value
        End Set
    End Property

#End Region

#Region " Entity Property: DueDate                                                "

    ''' <summary>
    ''' DueDate and ScheduleDate default to local construction time and can never be Nothing. Only
    ''' ProcessDate can record that no date exists, so test ProcessDate.HasValue rather than
    ''' comparing dates.
    ''' </summary>
    Dim _DueDate As Date = Date.Now

    <Runtime.Serialization.DataMember>
    Public Property DueDate() As Date
        Get
            Return _DueDate
        End Get
        Set(ByVal value As Date)
            _DueDate = value
        End Set
    End Property

#End Region

#Region " Entity Property: ProcessDate                                                "

    Dim _ProcessDate As Date? = Nothing

    <Runtime.Serialization.DataMember>
    Public Property ProcessDate() As Date?
        Get
            Return _ProcessDate
        End Get
        Set(ByVal value As Date?)
            _ProcessDate = value
        End Set
    End Property

#End Region

#Region " Entity Property: ScheduleDate                                                "

    Dim _ScheduleDate As Date = Date.Now

    <Runtime.Serialization.DataMember>
    Public Property ScheduleDate() As Date
        Get
            Return _ScheduleDate
        End Get
        Set(ByVal value As Date)
            _ScheduleDate = value
        End Set
    End Property

#End Region

#Region " Entity Property: Status                                                "

    ''' <summary>
    ''' Status and InstallmentOption are free text defaulting to "". No set of allowed values is
    ''' enforced here.
    ''' </summary>
    Dim _Status As String = ""

    <Runtime.Serialization.DataMember>
    Public Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

#End Region

#Region " Entity Property: Amount                                                "

    ''' <summary>
    ''' Amount has no sign or range check.
    ''' </summary>
    Dim _Amount As Decimal = 0

    <Runtime.Serialization.DataMember>
    Public Property Amount() As Decimal
        Get
            Return _Amount
        End Get
        Set(ByVal value As Decimal)
            _Amount = value
        End Set
    End Property

#End Region

#Region " Entity Property: PaymentScheduleLine                                                "

    Dim _PaymentScheduleLine As Guid = Guid.Empty

    <Runtime.Serialization.DataMember>
    Public Property PaymentScheduleLine() As Guid
        Get
            Return _PaymentScheduleLine
        End Get
        Set(ByVal value As Guid)
            _PaymentScheduleLine = value
        End Set
    End Property

#End Region

#Region " Entity Property: InstallmentOption                                                "

    Dim _InstallmentOption As String = ""

    <Runtime.Serialization.DataMember>
    Public Property InstallmentOption() As String
        Get
            Return _InstallmentOption
        End Get
        Set(ByVal value As String)
            _InstallmentOption = value
        End Set
    End Property

#End Region

End Class
