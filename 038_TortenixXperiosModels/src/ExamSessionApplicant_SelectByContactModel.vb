' Holds one row that combines application fields, exam session fields and name fields for a
' debtor, a booker and a pupil, all as serializable properties. Every property is a direct get/set
' over its own private field, so values pass through unchanged and no property depends on another.
' The constructor gives the application a fresh Guid and leaves the three optional person keys as
' Nothing. It sets the session key to Guid.Empty, the application time and both session dates to
' the current time, the individual flag to False and every text field to an empty string.
Imports Tortenix.Xperios.Core

''' <summary>
''' <para><b>Auto-coded</b></para>
''' <para>Model for spExamSessionApplicant_SelectByContact stored procedure.</para>
''' </summary>
Public Class ExamSessionApplicant_SelectByContactModel
    Inherits ListBaseModel

    #Region "Data"
    Private _ExamSessionApplicant As Guid
    ''' <summary>ExamSessionApplicant.</summary>
    ''' <returns>Guid.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ExamSessionApplicant() As Guid
        Get
            Return _ExamSessionApplicant
        End Get
        Set
            _ExamSessionApplicant = Value
        End Set
    End Property

    ''' <summary>
    ''' PupilID, Debtor and Booker are Guid? so a row can lack any of them; Nothing means HasValue
    ''' is False, while the matching name fields may still hold empty strings.
    ''' </summary>
    Private _PupilID As Guid?
    ''' <summary>PupilID.</summary>
    ''' <returns>Guid?.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property PupilID() As Guid?
        Get
            Return _PupilID
        End Get
        Set
            _PupilID = Value
        End Set
    End Property

    Private _Debtor As Guid?
    ''' <summary>Debtor.</summary>
    ''' <returns>Guid?.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property Debtor() As Guid?
        Get
            Return _Debtor
        End Get
        Set
            _Debtor = Value
        End Set
    End Property

    Private _Booker As Guid?
    ''' <summary>Booker.</summary>
    ''' <returns>Guid?.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property Booker() As Guid?
        Get
            Return _Booker
        End Get
        Set
            _Booker = Value
        End Set
    End Property

    ''' <summary>
    ''' Status and ExamSessionStatus are two separate free-text strings; no set of allowed values is
    ''' enforced by this class.
    ''' </summary>
    Private _Status As String
    ''' <summary>Status.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property Status() As String
        Get
            Return _Status
        End Get
        Set
            _Status = Value
        End Set
    End Property

    ''' <summary>
    ''' Set to Date.Now at construction in a call separate from StartDate and EndDate, so the three
    ''' default times can differ by a few ticks.
    ''' </summary>
    Private _ApplicationDateTime As Date
    ''' <summary>ApplicationDateTime.</summary>
    ''' <returns>Date.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ApplicationDateTime() As Date
        Get
            Return _ApplicationDateTime
        End Get
        Set
            _ApplicationDateTime = Value
        End Set
    End Property

    ''' <summary>
    ''' Free text with no format enforced here; it starts as an empty string.
    ''' </summary>
    Private _ApplicationRef As String
    ''' <summary>ApplicationRef.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ApplicationRef() As String
        Get
            Return _ApplicationRef
        End Get
        Set
            _ApplicationRef = Value
        End Set
    End Property

    ''' <summary>
    ''' Non-nullable, unlike the three person keys, so a default instance holds Guid.Empty here
    ''' instead of Nothing.
    ''' </summary>
    Private _ExamSession As Guid
    ''' <summary>ExamSession.</summary>
    ''' <returns>Guid.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ExamSession() As Guid
        Get
            Return _ExamSession
        End Get
        Set
            _ExamSession = Value
        End Set
    End Property

    Private _ExamSessionStatus As String
    ''' <summary>ExamSessionStatus.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ExamSessionStatus() As String
        Get
            Return _ExamSessionStatus
        End Get
        Set
            _ExamSessionStatus = Value
        End Set
    End Property

    Private _ExamSessionDsc As String
    ''' <summary>ExamSessionDsc.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ExamSessionDsc() As String
        Get
            Return _ExamSessionDsc
        End Get
        Set
            _ExamSessionDsc = Value
        End Set
    End Property

    Private _StartDate As Date
    ''' <summary>StartDate.</summary>
    ''' <returns>Date.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property StartDate() As Date
        Get
            Return _StartDate
        End Get
        Set
            _StartDate = Value
        End Set
    End Property

    Private _EndDate As Date
    ''' <summary>EndDate.</summary>
    ''' <returns>Date.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property EndDate() As Date
        Get
            Return _EndDate
        End Get
        Set
            _EndDate = Value
        End Set
    End Property

    Private _DebtorTitle As String
    ''' <summary>DebtorTitle.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property DebtorTitle() As String
        Get
            Return _DebtorTitle
        End Get
        Set
            _DebtorTitle = Value
        End Set
    End Property

    Private _DebtorFirstName As String
    ''' <summary>DebtorFirstName.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property DebtorFirstName() As String
        Get
            Return _DebtorFirstName
        End Get
        Set
            _DebtorFirstName = Value
        End Set
    End Property

    Private _DebtorLastName As String
    ''' <summary>DebtorLastName.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property DebtorLastName() As String
        Get
            Return _DebtorLastName
        End Get
        Set
            _DebtorLastName = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from DebtorFirstName and DebtorLastName; no code here builds one from the others,
    ''' so each must be set on its own.
    ''' </summary>
    Private _DebtorContactName As String
    ''' <summary>DebtorContactName.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property DebtorContactName() As String
        Get
            Return _DebtorContactName
        End Get
        Set
            _DebtorContactName = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain Boolean with no null state, so a default row reads as False until set.
    ''' </summary>
    Private _DebtorIndividual As Boolean
    ''' <summary>DebtorIndividual.</summary>
    ''' <returns>Boolean.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property DebtorIndividual() As Boolean
        Get
            Return _DebtorIndividual
        End Get
        Set
            _DebtorIndividual = Value
        End Set
    End Property

    ''' <summary>
    ''' The booker has title, first and last name fields but no contact-name field, unlike the
    ''' debtor fields above.
    ''' </summary>
    Private _BookerTitle As String
    ''' <summary>BookerTitle.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property BookerTitle() As String
        Get
            Return _BookerTitle
        End Get
        Set
            _BookerTitle = Value
        End Set
    End Property

    Private _BookerFirstName As String
    ''' <summary>BookerFirstName.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property BookerFirstName() As String
        Get
            Return _BookerFirstName
        End Get
        Set
            _BookerFirstName = Value
        End Set
    End Property

    Private _BookerLastName As String
    ''' <summary>BookerLastName.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property BookerLastName() As String
        Get
            Return _BookerLastName
        End Get
        Set
            _BookerLastName = Value
        End Set
    End Property

    ''' <summary>
    ''' The pupil name fields start as empty strings even while PupilID is Nothing, so an empty name
    ''' alone does not show whether a pupil key is present.
    ''' </summary>
    Private _PupilFirstName As String
    ''' <summary>PupilFirstName.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property PupilFirstName() As String
        Get
            Return _PupilFirstName
        End Get
        Set
            _PupilFirstName = Value
        End Set
    End Property

    Private _PupilLastName As String
    ''' <summary>PupilLastName.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property PupilLastName() As String
        Get
            Return _PupilLastName
        End Get
        Set
            _PupilLastName = Value
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Creates the object with default values.
    ''' </summary>
    Public Sub New()
        ExamSessionApplicant = Guid.NewGuid()
        ' Assigning Nothing to a Guid? clears it; reading .Value on any of these three keys before
        ' one is set throws InvalidOperationException, so check HasValue first.
        PupilID = Nothing
        Debtor = Nothing
        Booker = Nothing
        Status = ""
        ApplicationDateTime = Date.Now()
        ApplicationRef = ""
        ExamSession = Guid.Empty
        ExamSessionStatus = ""
        ExamSessionDsc = ""
        StartDate = Date.Now()
        EndDate = Date.Now()
        ' The name fields start empty rather than Nothing, so string methods such as Trim can be
        ' called on a fresh instance without a null check.
        DebtorTitle = ""
        DebtorFirstName = ""
        DebtorLastName = ""
        DebtorContactName = ""
        DebtorIndividual = False
        BookerTitle = ""
        BookerFirstName = ""
        BookerLastName = ""
        PupilFirstName = ""
        PupilLastName = ""
    End Sub
#End Region

End Class
