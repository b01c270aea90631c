' Holds one activity plan row for transfer between layers. Non-nullable Guid fields carry links
' the row always has (service type, activity, ledger code), while Nullable(Of Guid) fields carry
' optional links (debtor, venue, group, audition, event, exam session, VAT code). Next to those
' keys sit descriptive strings and the debtor's contact details, stored as given with no lookup or
' validation. Every property except ID is a plain get/set over its own field, so setters have no
' side effects. ILKRowBaseModel consumers identify the row through ID, which reads ActivityPlan,
' and can flag it through Archive.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKActivityPlanModel
    Inherits Core.BaseModel
    Implements Core.ILKRowBaseModel

#Region "Fields"

    ''' <summary>
    ''' Key of this row; ID returns it, so every caller going through ILKRowBaseModel sees this
    ''' value.
    ''' </summary>
    Dim _ActivityPlan As Guid
    Dim _ActivityPlanDsc As String
    Dim _ServiceType As Guid
    ''' <summary>
    ''' Nullable because a plan may have no debtor; Nothing means absent, unlike the non-nullable
    ''' Guid fields, which always hold some value.
    ''' </summary>
    Dim _Debtor As Guid?
    ''' <summary>
    ''' Plain Integer with no range check here, so any value a caller sets is kept.
    ''' </summary>
    Dim _ContactCategory As Integer
    Dim _VenueID As System.Nullable(Of Guid)
    ''' <summary>
    ''' Required start date, whereas EndDate below is Nullable so a plan can stay open-ended;
    ''' nothing in this class compares the two.
    ''' </summary>
    Dim _StartDate As Date
    Dim _EndDate As Date?
    Dim _Activity As Guid
    ''' <summary>
    ''' These four optional links are independent Nullable fields; the class does not require or
    ''' forbid any combination of them being set together.
    ''' </summary>
    Dim _GroupID As System.Nullable(Of Guid)
    Dim _Audition As System.Nullable(Of Guid)
    Dim _EventID As System.Nullable(Of Guid)
    Dim _ExamSession As System.Nullable(Of Guid)
    ''' <summary>
    ''' Both flags are only stored here; no code in this class reads them to change dates or other
    ''' values.
    ''' </summary>
    Dim _LinkedToTerms As Boolean
    Dim _IgnoreBankHolidays As Boolean
    ''' <summary>
    ''' The ledger link is required (plain Guid) while the VAT link below may be Nothing.
    ''' </summary>
    Dim _LedgerCode As Guid
    Dim _VATCode As System.Nullable(Of Guid)
    ''' <summary>
    ''' Descriptive text kept alongside the Guid links; the class never derives it from them, so it
    ''' can differ from the linked record if either side changes alone.
    ''' </summary>
    Dim _ActivityDsc As String
    Dim _ActivityGroupDsc As String
    Dim _ServiceTypeDsc As String
    ''' <summary>
    ''' Byte limits the value to 0–255; Nothing is kept as a separate state meaning no category.
    ''' </summary>
    Dim _ServiceTypeCategory As System.Nullable(Of Byte)
    ''' <summary>
    ''' Three states: True, False or Nothing when the value is unknown or there is no debtor.
    ''' </summary>
    Dim _DebtorIndividual As System.Nullable(Of Boolean)
    ''' <summary>
    ''' Debtor detail strings are stored independently of _Debtor; setting Debtor to Nothing does
    ''' not clear them.
    ''' </summary>
    Dim _DebtorFirstName As String
    Dim _DebtorLastName As String
    Dim _DebtorContactName As String
    Dim _DebtorAddressLine1 As String
    Dim _DebtorAddressLin2 As String
    Dim _DebtorTown As String
    Dim _DebtorPostCode As String
    Dim _DebtorLandLine1 As String
    Dim _DebtorMobile1 As String
    Dim _DebtorEmail As String
    ''' <summary>
    ''' Like the debtor strings, this is not kept in step with VenueID by the class.
    ''' </summary>
    Dim _VenueName As String

#End Region

    ''' <summary>
    ''' The DataMember attribute from System.Runtime.Serialization marks each property for
    ''' data-contract serialization; the getter and setter just read and write the backing field.
    ''' </summary>
    <DataMember>
    Public Property ActivityPlan() As Guid
        Get
            Return _ActivityPlan
        End Get
        Set(value As Guid)
            _ActivityPlan = value
        End Set
    End Property

    <DataMember>
    Public Property ActivityPlanDsc() As String
        Get
            Return _ActivityPlanDsc
        End Get
        Set(value As String)
            _ActivityPlanDsc = value
        End Set
    End Property

    <DataMember>
    Public Property ServiceType() As Guid
        Get
            Return _ServiceType
        End Get
        Set(value As Guid)
            _ServiceType = value
        End Set
    End Property

    <DataMember>
    Public Property Debtor() As Guid?
        Get
            Return _Debtor
        End Get
        Set(value As Guid?)
            _Debtor = value
        End Set
    End Property

    <DataMember>
    Public Property ContactCategory() As Integer
        Get
            Return _ContactCategory
        End Get
        Set(value As Integer)
            _ContactCategory = value
        End Set
    End Property

    <DataMember>
    Public Property VenueID() As System.Nullable(Of Guid)
        Get
            Return _VenueID
        End Get
        Set(value As System.Nullable(Of Guid))
            _VenueID = value
        End Set
    End Property

    <DataMember>
    Public Property StartDate() As Date
        Get
            Return _StartDate
        End Get
        Set(value As Date)
            _StartDate = value
        End Set
    End Property

    <DataMember>
    Public Property EndDate() As Date?
        Get
            Return _EndDate
        End Get
        Set(value As Date?)
            _EndDate = value
        End Set
    End Property

    <DataMember>
    Public Property Activity() As Guid
        Get
            Return _Activity
        End Get
        Set(value As Guid)
            _Activity = value
        End Set
    End Property

    <DataMember>
    Public Property GroupID() As System.Nullable(Of Guid)
        Get
            Return _GroupID
        End Get
        Set(value As System.Nullable(Of Guid))
            _GroupID = value
        End Set
    End Property

    <DataMember>
    Public Property Audition() As System.Nullable(Of Guid)
        Get
            Return _Audition
        End Get
        Set(value As System.Nullable(Of Guid))
            _Audition = value
        End Set
    End Property

    <DataMember>
    Public Property EventID() As System.Nullable(Of Guid)
        Get
            Return _EventID
        End Get
        Set(value As System.Nullable(Of Guid))
            _EventID = value
        End Set
    End Property

    <DataMember>
    Public Property ExamSession() As System.Nullable(Of Guid)
        Get
            Return _ExamSession
        End Get
        Set(value As System.Nullable(Of Guid))
            _ExamSession = value
        End Set
    End Property

    <DataMember>
    Public Property LinkedToTerms() As Boolean
        Get
            Return _LinkedToTerms
        End Get
        Set(value As Boolean)
            _LinkedToTerms = value
        End Set
    End Property

    <DataMember>
    Public Property IgnoreBankHolidays() As Boolean
        Get
            Return _IgnoreBankHolidays
        End Get
        Set(value As Boolean)
            _IgnoreBankHolidays = value
        End Set
    End Property


    <DataMember>
    Public Property LedgerCode() As Guid
        Get
            Return _LedgerCode
        End Get
        Set(value As Guid)
            _LedgerCode = value
        End Set
    End Property

    <DataMember>
    Public Property VATCode() As System.Nullable(Of Guid)
        Get
            Return _VATCode
        End Get
        Set(value As System.Nullable(Of Guid))
            _VATCode = value
        End Set
    End Property

    <DataMember>
    Public Property ActivityDsc() As String
        Get
            Return _ActivityDsc
        End Get
        Set(value As String)
            _ActivityDsc = value
        End Set
    End Property

    <DataMember>
    Public Property ActivityGroupDsc() As String
        Get
            Return _ActivityGroupDsc
        End Get
        Set(value As String)
            _ActivityGroupDsc = value
        End Set
    End Property

    <DataMember>
    Public Property ServiceTypeDsc() As String
        Get
            Return _ServiceTypeDsc
        End Get
        Set(value As String)
            _ServiceTypeDsc = value
        End Set
    End Property

    <DataMember>
    Public Property ServiceTypeCategory() As System.Nullable(Of Byte)
        Get
            Return _ServiceTypeCategory
        End Get
        Set(value As System.Nullable(Of Byte))
            _ServiceTypeCategory = value
        End Set
    End Property

    <DataMember>
    Public Property DebtorIndividual() As System.Nullable(Of Boolean)
        Get
            Return _DebtorIndividual
        End Get
        Set(value As System.Nullable(Of Boolean))
            _DebtorIndividual = value
        End Set
    End Property

    <DataMember>
    Public Property DebtorFirstName() As String
        Get
            Return _DebtorFirstName
        End Get
        Set(value As String)
            _DebtorFirstName = value
        End Set
    End Property
    <DataMember>
    Public Property DebtorLastName() As String
        Get
            Return _DebtorLastName
        End Get
        Set(value As String)
            _DebtorLastName = value
        End Set
    End Property

    <DataMember>
    Public Property DebtorContactName() As String
        Get
            Return _DebtorContactName
        End Get
        Set(value As String)
            _DebtorContactName = value
        End Set
    End Property
    <DataMember>
    Public Property DebtorAddressLine1() As String
        Get
            Return _DebtorAddressLine1
        End Get
        Set(value As String)
            _DebtorAddressLine1 = value
        End Set
    End Property

    <DataMember>
    Public Property DebtorAddressLin2() As String
        Get
            Return _DebtorAddressLin2
        End Get
        Set(value As String)
            _DebtorAddressLin2 = value
        End Set
    End Property
    <DataMember>
    Public Property DebtorTown() As String
        Get
            Return _DebtorTown
        End Get
        Set(value As String)
            _DebtorTown = value
        End Set
    End Property

    <DataMember>
    Public Property DebtorPostCode() As String
        Get
            Return _DebtorPostCode
        End Get
        Set(value As String)
            _DebtorPostCode = value
        End Set
    End Property
    <DataMember>
    Public Property DebtorLandLine1() As String
        Get
            Return _DebtorLandLine1
        End Get
        Set(value As String)
            _DebtorLandLine1 = value
        End Set
    End Property

    <DataMember>
    Public Property DebtorMobile1() As String
        Get
            Return _DebtorMobile1
        End Get
        Set(value As String)
            _DebtorMobile1 = value
        End Set
    End Property

    <DataMember>
    Public Property DebtorEmail() As String
        Get
            Return _DebtorEmail
        End Get
        Set(value As String)
            _DebtorEmail = value
        End Set
    End Property

    <DataMember>
    Public Property VenueName() As String
        Get
            Return _VenueName
        End Get
        Set(value As String)
            _VenueName = value
        End Set
    End Property

    ''' <summary>
    ''' Auto-implemented property satisfying the interface's Archive member; it starts False and
    ''' only changes when a caller sets it.
    ''' </summary>
    <DataMember>
    Public Property Archive As Boolean Implements Core.ILKRowBaseModel.Archive

    ''' <summary>
    ''' Read-only and without DataMember, so it is not a separate serialized value; it is recomputed
    ''' from ActivityPlan on each call and can never differ from it.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements Core.ILKRowBaseModel.ID
        Get
            Return Me.ActivityPlan
        End Get
    End Property
End Class
