''' <summary>
''' Carries one transaction row for reminder notifications, with debtor, contact, business and
''' sender details, as private fields behind unchecked get/set properties marked DataMember. Values
''' go in through setters and come out of getters unchanged, and no member computes anything from
''' another. Most defaults are empty strings, zero or Guid.Empty. TransID and TransDate, however,
''' are filled at construction with a new GUID and the current local time, so a fresh instance
''' already has plausible-looking transaction values until those are overwritten.
''' </summary>
Public Class Debtor_SendReminderNotificationsModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    ''' <summary>
    ''' Each new instance gets its own random GUID here, so unassigned instances carry differing
    ''' TransIDs. Code meaning "no transaction" therefore cannot test for Guid.Empty.
    ''' </summary>
    Private _TransID As Guid = Guid.NewGuid
    Private _TransNo As Integer = 0
    ''' <summary>
    ''' DateTime.Now is read once when the instance is constructed and has Kind Local. It does not
    ''' update later, so a long-lived instance carries its creation time until TransDate is set.
    ''' </summary>
    Private _TransDate As DateTime = DateTime.Now
    ''' <summary>
    ''' Both amounts are Decimal, which avoids binary rounding, and start at 0; the setters accept
    ''' any value, negatives included.
    ''' </summary>
    Private _TransValue As Decimal = 0
    Private _PaidValue As Decimal = 0
    Private _Narrative As String = ""
    ''' <summary>
    ''' Debtor uses Guid.Empty as its unset value, unlike the pre-filled TransID above.
    ''' </summary>
    Private _Debtor As Guid = Guid.Empty
    ''' <summary>
    ''' Plain Boolean that reads False when never assigned.
    ''' </summary>
    Private _Individual As Boolean = False
    Private _FirstName As String = ""
    Private _LastName As String = ""
    Private _ContactName As String = ""
    Private _Email As String = ""
    ''' <summary>
    ''' The address fields sit alongside Email; each starts empty and is stored on its own, with no
    ''' fallback from one to another.
    ''' </summary>
    Private _FinanceEmail As String = ""
    Private _BusinessName As String = ""
    Private _BusinessTelNo As String = ""
    Private _FromEmail As String = ""
    Private _ReplyEmail As String = ""
    ''' <summary>
    ''' The only nullable field here: Nothing means there is no due-days value, which is different
    ''' from 0.
    ''' </summary>
    Private _DueDays As Integer? = Nothing

    <Runtime.Serialization.DataMember()> _
    Public Property TransID As Guid
        Get
            Return _TransID
        End Get
        Set(value As Guid)
            _TransID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property TransNo As Integer
        Get
            Return _TransNo
        End Get
        Set(value As Integer)
            _TransNo = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property TransDate As DateTime
        Get
            Return _TransDate
        End Get
        Set(value As DateTime)
            _TransDate = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property TransValue As Decimal
        Get
            Return _TransValue
        End Get
        Set(value As Decimal)
            _TransValue = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property PaidValue As Decimal
        Get
            Return _PaidValue
        End Get
        Set(value As Decimal)
            _PaidValue = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Narrative As String
        Get
            Return _Narrative
        End Get
        Set(value As String)
            _Narrative = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Debtor As Guid
        Get
            Return _Debtor
        End Get
        Set(value As Guid)
            _Debtor = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Individual As Boolean
        Get
            Return _Individual
        End Get
        Set(value As Boolean)
            _Individual = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property FirstName As String
        Get
            Return _FirstName
        End Get
        Set(value As String)
            _FirstName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property LastName As String
        Get
            Return _LastName
        End Get
        Set(value As String)
            _LastName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property ContactName As String
        Get
            Return _ContactName
        End Get
        Set(value As String)
            _ContactName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Email As String
        Get
            Return _Email
        End Get
        Set(value As String)
            _Email = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property FinanceEmail As String
        Get
            Return _FinanceEmail
        End Get
        Set(value As String)
            _FinanceEmail = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property BusinessName As String
        Get
            Return _BusinessName
        End Get
        Set(value As String)
            _BusinessName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property BusinessTelNo As String
        Get
            Return _BusinessTelNo
        End Get
        Set(value As String)
            _BusinessTelNo = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property FromEmail As String
        Get
            Return _FromEmail
        End Get
        Set(value As String)
            _FromEmail = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property ReplyEmail As String
        Get
            Return _ReplyEmail
        End Get
        Set(value As String)
            _ReplyEmail = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property DueDays As Integer?
        Get
            Return _DueDays
        End Get
        Set(value As Integer?)
            _DueDays = value
        End Set
    End Property

End Class
