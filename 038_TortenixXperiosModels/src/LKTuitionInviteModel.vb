' Represents one invitation record as a keyed row. It combines pupil and payer details, a tuition
' pricing block and a hire pricing block, plus status, dates and tags. Every property is a plain
' pass-through to its private field. There is no validation, no default set in the constructor and
' no link enforced between related members. Through ILKRowBaseModel the class exposes ID, which
' reads back TuitionInvite, and an Archive flag kept as an auto-property without the DataMember
' attribute.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Imports System.Reflection.Metadata

''' <summary>
''' Class LKTuitionInviteModel 
''' </summary>
Public Class LKTuitionInviteModel
    Inherits Tortenix.Xperios.Core.BaseModel
    Implements Tortenix.Xperios.Core.ILKRowBaseModel

#Region "Class Variables"    
    ''' <summary>
    ''' Row key returned by ID. It is Guid.Empty until assigned.
    ''' </summary>
    Private _TuitionInvite As System.Guid
    ''' <summary>
    ''' Pupil and payer references are nullable, so an invite can carry names and an email while the
    ''' matching Guid has no value. Nothing here keeps the references and the text details in step.
    ''' </summary>
    Private _PupilID As System.Nullable(Of System.Guid)
    Private _PupilFirstName As String
    Private _Debtor As System.Nullable(Of System.Guid)
    ''' <summary>
    ''' Debtor name and email are plain strings with no format or length check.
    ''' </summary>
    Private _DebtorTitle As String
    Private _DebtorFirstName As String
    Private _DebtorLastName As String
    Private _DebtorEmail As String
    ''' <summary>
    ''' ActivityPlanYear and TuitionActivityRate are non-nullable, so unlike the optional references
    ''' they can never be Nothing. An unset one reads as Guid.Empty.
    ''' </summary>
    Private _ActivityPlanYear As System.Guid
    Private _Subject As System.Nullable(Of System.Guid)
    Private _TuitionActivityRate As System.Guid
    Private _TuitionRemission As System.Nullable(Of System.Guid)
    Private _TuitionSubsidy As System.Nullable(Of System.Guid)
    ''' <summary>
    ''' The tuition discount is split into a text description and a Decimal amount. The two are
    ''' independent fields: the amount defaults to 0 and has no range or sign check, so the meaning
    ''' of the number is left to consuming code.
    ''' </summary>
    Private _TuitionDiscountDsc As String
    Private _TuitionDiscount As Decimal
    ''' <summary>
    ''' HireAvailable does not gate the hire members below. Turning it False leaves the
    ''' ResourceGroup, rate, remission, subsidy and discount values as they were.
    ''' </summary>
    Private _HireAvailable As Boolean
    Private _ResourceGroup As System.Nullable(Of System.Guid)
    Private _HireActivityRate As System.Nullable(Of System.Guid)
    Private _HireRemission As System.Nullable(Of System.Guid)
    Private _HireSubsidy As System.Nullable(Of System.Guid)
    Private _HireDiscountDsc As String
    ''' <summary>
    ''' Mirrors TuitionDiscount for hire, with the same 0 default and no checks.
    ''' </summary>
    Private _HireDiscount As Decimal
    ''' <summary>
    ''' Status is free text, and no set of allowed values is enforced here.
    ''' </summary>
    Private _Status As String
    ''' <summary>
    ''' InviteDate is non-nullable and holds Date's default, DateTime.MinValue, until assigned.
    ''' NotificationDate and ProcessedDate have no value until set, so "not yet happened" can be
    ''' told apart from a real date.
    ''' </summary>
    Private _InviteDate As Date
    Private _NotificationDate As System.Nullable(Of Date)
    Private _ProcessedDate As System.Nullable(Of Date)
    Private _TuitionApplicant As System.Nullable(Of System.Guid)
    ''' <summary>
    ''' Tags is held as one string, and this class does no splitting or parsing of it.
    ''' </summary>
    Private _Tags As System.String
#End Region ' Class Fields

#Region "Constructor"
    ''' <summary>
    ''' Only calls the base constructor. No field receives a value, so every Guid key starts as
    ''' Guid.Empty, every Boolean as False and each Decimal as 0.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#End Region ' Constructor

#Region "Properties"    
    ''' <summary>
    ''' Every property below stores and returns its field unchanged through the implicit value
    ''' parameter of Set, with no validation or change notification.
    ''' </summary>
    <DataMember()> _
    Public Property TuitionInvite() As System.Guid
        Get
            Return Me._TuitionInvite
        End Get
        Set
            Me._TuitionInvite = value
        End Set
    End Property

    <DataMember()> _
    Public Property PupilID() As System.Nullable(Of System.Guid)
        Get
            Return Me._PupilID
        End Get
        Set
            Me._PupilID = value
        End Set
    End Property

    <DataMember()> _
    Public Property PupilFirstName() As String
        Get
            Return Me._PupilFirstName
        End Get
        Set
            Me._PupilFirstName = value
        End Set
    End Property

    <DataMember()> _
    Public Property Debtor() As System.Nullable(Of System.Guid)
        Get
            Return Me._Debtor
        End Get
        Set
            Me._Debtor = value
        End Set
    End Property

    <DataMember()> _
    Public Property DebtorTitle() As String
        Get
            Return Me._DebtorTitle
        End Get
        Set
            Me._DebtorTitle = value
        End Set
    End Property

    <DataMember()> _
    Public Property DebtorFirstName() As String
        Get
            Return Me._DebtorFirstName
        End Get
        Set
            Me._DebtorFirstName = value
        End Set
    End Property

    <DataMember()> _
    Public Property DebtorLastName() As String
        Get
            Return Me._DebtorLastName
        End Get
        Set
            Me._DebtorLastName = value
        End Set
    End Property

    <DataMember()> _
    Public Property DebtorEmail() As String
        Get
            Return Me._DebtorEmail
        End Get
        Set
            Me._DebtorEmail = value
        End Set
    End Property

    <DataMember()> _
    Public Property ActivityPlanYear() As System.Guid
        Get
            Return Me._ActivityPlanYear
        End Get
        Set
            Me._ActivityPlanYear = value
        End Set
    End Property

    <DataMember()> _
    Public Property Subject() As System.Nullable(Of System.Guid)
        Get
            Return Me._Subject
        End Get
        Set
            Me._Subject = value
        End Set
    End Property

    <DataMember()> _
    Public Property TuitionActivityRate() As System.Guid
        Get
            Return Me._TuitionActivityRate
        End Get
        Set
            Me._TuitionActivityRate = value
        End Set
    End Property

    <DataMember()> _
    Public Property TuitionRemission() As System.Nullable(Of System.Guid)
        Get
            Return Me._TuitionRemission
        End Get
        Set
            Me._TuitionRemission = value
        End Set
    End Property

    <DataMember()> _
    Public Property TuitionSubsidy() As System.Nullable(Of System.Guid)
        Get
            Return Me._TuitionSubsidy
        End Get
        Set
            Me._TuitionSubsidy = value
        End Set
    End Property

    <DataMember()> _
    Public Property TuitionDiscountDsc() As String
        Get
            Return Me._TuitionDiscountDsc
        End Get
        Set
            Me._TuitionDiscountDsc = value
        End Set
    End Property

    ''' <summary>
    ''' Example: setting TuitionDiscount to -5 stores -5, because nothing here clamps or rejects it.
    ''' </summary>
    <DataMember()> _
    Public Property TuitionDiscount() As Decimal
        Get
            Return Me._TuitionDiscount
        End Get
        Set
            Me._TuitionDiscount = value
        End Set
    End Property

    <DataMember()> _
    Public Property HireAvailable() As Boolean
        Get
            Return Me._HireAvailable
        End Get
        Set
            Me._HireAvailable = value
        End Set
    End Property

    <DataMember()> _
    Public Property ResourceGroup() As System.Nullable(Of System.Guid)
        Get
            Return Me._ResourceGroup
        End Get
        Set
            Me._ResourceGroup = value
        End Set
    End Property

    <DataMember()> _
    Public Property HireActivityRate() As System.Nullable(Of System.Guid)
        Get
            Return Me._HireActivityRate
        End Get
        Set
            Me._HireActivityRate = value
        End Set
    End Property

    <DataMember()> _
    Public Property HireRemission() As System.Nullable(Of System.Guid)
        Get
            Return Me._HireRemission
        End Get
        Set
            Me._HireRemission = value
        End Set
    End Property

    <DataMember()> _
    Public Property HireSubsidy() As System.Nullable(Of System.Guid)
        Get
            Return Me._HireSubsidy
        End Get
        Set
            Me._HireSubsidy = value
        End Set
    End Property

    <DataMember()> _
    Public Property HireDiscountDsc() As String
        Get
            Return Me._HireDiscountDsc
        End Get
        Set
            Me._HireDiscountDsc = value
        End Set
    End Property

    <DataMember()> _
    Public Property HireDiscount() As Decimal
        Get
            Return Me._HireDiscount
        End Get
        Set
            Me._HireDiscount = value
        End Set
    End Property

    <DataMember()> _
    Public Property Status() As String
        Get
            Return Me._Status
        End Get
        Set
            Me._Status = value
        End Set
    End Property

    ''' <summary>
    ''' Reading InviteDate on a fresh instance returns DateTime.MinValue, not Nothing.
    ''' </summary>
    <DataMember()> _
    Public Property InviteDate() As Date
        Get
            Return Me._InviteDate
        End Get
        Set
            Me._InviteDate = value
        End Set
    End Property

    <DataMember()> _
    Public Property NotificationDate() As System.Nullable(Of Date)
        Get
            Return Me._NotificationDate
        End Get
        Set
            Me._NotificationDate = value
        End Set
    End Property

    ''' <summary>
    ''' ProcessedDate.HasValue is the direct test of whether a processed date was recorded. Reading
    ''' .Value when it has none throws InvalidOperationException.
    ''' </summary>
    <DataMember()> _
    Public Property ProcessedDate() As System.Nullable(Of Date)
        Get
            Return Me._ProcessedDate
        End Get
        Set
            Me._ProcessedDate = value
        End Set
    End Property

    <DataMember()> _
    Public Property TuitionApplicant() As System.Nullable(Of System.Guid)
        Get
            Return Me._TuitionApplicant
        End Get
        Set
            Me._TuitionApplicant = value
        End Set
    End Property

    <DataMember()> _
    Public Property Tags() As System.String
        Get
            Return Me._Tags
        End Get
        Set
            Me._Tags = value
        End Set
    End Property

    ''' <summary>
    ''' Auto-implemented Archive for the interface, defaulting to False and without DataMember.
    ''' </summary>
    Public Property [Archive] As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID is read-only and is computed from TuitionInvite on every read, so assigning TuitionInvite
    ''' is the way to change the key.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.TuitionInvite
        End Get
    End Property
#End Region ' Properties


End Class
