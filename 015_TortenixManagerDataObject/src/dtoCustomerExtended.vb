' Carries the same customer record as dtoCustomer together with two more licence flags,
' LiveTeacherLicence and LiveParentLicence. It is a separate data contract, not a subclass of
' dtoCustomer, so an instance of one cannot be passed where the other is expected, and a field
' added to one is absent from the other. Both inherit DataObjectRowBase and share the same
' property shape: the getter returns the private m_ field, and the setter hands the property name,
' the field and the new value to the base SetDataValue instead of assigning. All properties are
' DataMembers, so DataContractSerializer sends every one and fills them through those setters when
' reading.
Imports System.Runtime.Serialization

''' <summary>
''' Inherits DataObjectRowBase for SetDataValue, and no member here overrides anything in that base.
''' </summary>
<DataContract()> Public Class dtoCustomerExtended
    Inherits DataObjectRowBase

    ''' <summary>
    ''' This is zero until set, because as an Integer it cannot be Nothing, so 0 is what an unset
    ''' customer number serialises as.
    ''' </summary>
    Private m_CustomerNo As Integer

    Private m_CustomerName As String

    Private m_CloudEnabled As Boolean

    ''' <summary>
    ''' Like the other String fields, this is Nothing until a value arrives, and the setter passes
    ''' Nothing to SetDataValue without substituting an empty string.
    ''' </summary>
    Private m_ConnectionPassword As String

    Private m_EmailAddress As String


    ''' <summary>
    ''' This holds DateTime.MinValue until set, because DateTime is a value type, and the same holds
    ''' for m_LastLoginDate.
    ''' </summary>
    Private m_DateRegistered As System.DateTime

    Private m_NoOfLicences As Integer

    Private m_ProductId As Integer

    Private m_LastLoginDate As System.DateTime

    ''' <summary>
    ''' This cannot be Nothing, so a record built or read without this member keeps Guid.Empty, as
    ''' do m_CRMAccountID and m_ZendevioContactID.
    ''' </summary>
    Private m_ConnectionKey As System.Guid

    Private m_PromotionCode As String

    Private m_ReleaseLevel As String

    Private m_UpdateType As String

    Private m_PaymentType As String

    Private m_UseMailService As Boolean

    Private m_CRMAccountID As System.Guid

    Private m_GMailAccountName As String

    Private m_GMailPassword As String

    Private m_ZendevioContactID As System.Guid

    Private m_UseSMSReplyService As Boolean

    Private m_TeacherTravelLicence As Boolean

    Private m_ResourcePDALicence As Boolean

    ''' <summary>
    ''' This flag and m_LiveParentLicence have no counterpart in dtoCustomer, so a dtoCustomer has
    ''' no place to hold them.
    ''' </summary>
    Private m_LiveTeacherLicence As Boolean

    Private m_LiveParentLicence As Boolean

    <DataMember()> Public Property CustomerNo() As Integer
        Get
            Return m_CustomerNo
        End Get
        Set(ByVal Value As Integer)
            ' Writing goes through SetDataValue, with the name string matching the property. The
            ' field is never assigned in this class, so any update to it is made by that base
            ' method.
            Me.SetDataValue("CustomerNo", m_CustomerNo, Value)
        End Set
    End Property

    <DataMember()> Public Property CustomerName() As String
        Get
            Return m_CustomerName
        End Get
        Set(ByVal Value As String)
            Me.SetDataValue("CustomerName", m_CustomerName, Value)
        End Set
    End Property
    <DataMember()> Public Property CloudEnabled() As Boolean
        Get
            Return m_CloudEnabled
        End Get
        Set(ByVal Value As Boolean)
            Me.SetDataValue("CloudEnabled", m_CloudEnabled, Value)
        End Set
    End Property
    <DataMember()> Public Property ConnectionPassword() As String
        Get
            Return m_ConnectionPassword
        End Get
        Set(ByVal Value As String)
            Me.SetDataValue("ConnectionPassword", m_ConnectionPassword, Value)
        End Set
    End Property

    <DataMember()> Public Property EmailAddress() As String
        Get
            Return m_EmailAddress
        End Get
        Set(ByVal Value As String)
            Me.SetDataValue("EmailAddress", m_EmailAddress, Value)
        End Set
    End Property


    <DataMember()> Public Property DateRegistered() As System.DateTime
        Get
            Return m_DateRegistered
        End Get
        Set(ByVal Value As System.DateTime)
            ' The date is stored exactly as given, and this class applies no time-zone or Kind
            ' conversion to it.
            Me.SetDataValue("DateRegistered", m_DateRegistered, Value)
        End Set
    End Property

    <DataMember()> Public Property NoOfLicences() As Integer
        Get
            Return m_NoOfLicences
        End Get
        Set(ByVal Value As Integer)
            ' Any Integer is forwarded, so a count of 0 or -5 reaches SetDataValue without being
            ' rejected here.
            Me.SetDataValue("NoOfLicences", m_NoOfLicences, Value)
        End Set
    End Property

    <DataMember()> Public Property ProductId() As Integer
        Get
            Return m_ProductId
        End Get
        Set(ByVal Value As Integer)
            Me.SetDataValue("ProductId", m_ProductId, Value)
        End Set
    End Property

    <DataMember()> Public Property LastLoginDate() As System.DateTime
        Get
            Return m_LastLoginDate
        End Get
        Set(ByVal Value As System.DateTime)
            Me.SetDataValue("LastLoginDate", m_LastLoginDate, Value)
        End Set
    End Property

    <DataMember()> Public Property ConnectionKey() As System.Guid
        Get
            Return m_ConnectionKey
        End Get
        Set(ByVal Value As System.Guid)
            ' Guid.Empty is forwarded like any other value, and the setter gives it no special
            ' meaning.
            Me.SetDataValue("ConnectionKey", m_ConnectionKey, Value)
        End Set
    End Property

    <DataMember()> Public Property PromotionCode() As String
        Get
            Return m_PromotionCode
        End Get
        Set(ByVal Value As String)
            Me.SetDataValue("PromotionCode", m_PromotionCode, Value)
        End Set
    End Property

    <DataMember()> Public Property ReleaseLevel() As String
        Get
            Return m_ReleaseLevel
        End Get
        Set(ByVal Value As String)
            Me.SetDataValue("ReleaseLevel", m_ReleaseLevel, Value)
        End Set
    End Property

    <DataMember()> Public Property UpdateType() As String
        Get
            Return m_UpdateType
        End Get
        Set(ByVal Value As String)
            Me.SetDataValue("UpdateType", m_UpdateType, Value)
        End Set
    End Property

    <DataMember()> Public Property PaymentType() As String
        Get
            Return m_PaymentType
        End Get
        Set(ByVal Value As String)
            Me.SetDataValue("PaymentType", m_PaymentType, Value)
        End Set
    End Property

    <DataMember()> Public Property UseMailService() As Boolean
        Get
            Return m_UseMailService
        End Get
        Set(ByVal Value As Boolean)
            Me.SetDataValue("UseMailService", m_UseMailService, Value)
        End Set
    End Property

    <DataMember()> Public Property CRMAccountID() As System.Guid
        Get
            Return m_CRMAccountID
        End Get
        Set(ByVal Value As System.Guid)
            Me.SetDataValue("CRMAccountID", m_CRMAccountID, Value)
        End Set
    End Property

    <DataMember()> Public Property GMailAccountName() As String
        Get
            Return m_GMailAccountName
        End Get
        Set(ByVal Value As String)
            Me.SetDataValue("GMailAccountName", m_GMailAccountName, Value)
        End Set
    End Property

    <DataMember()> Public Property GMailPassword() As String
        Get
            Return m_GMailPassword
        End Get
        Set(ByVal Value As String)
            Me.SetDataValue("GMailPassword", m_GMailPassword, Value)
        End Set
    End Property

    <DataMember()> Public Property ZendevioContactID() As System.Guid
        Get
            Return m_ZendevioContactID
        End Get
        Set(ByVal Value As System.Guid)
            Me.SetDataValue("ZendevioContactID", m_ZendevioContactID, Value)
        End Set
    End Property

    <DataMember()> Public Property UseSMSReplyService() As Boolean
        Get
            Return m_UseSMSReplyService
        End Get
        Set(ByVal Value As Boolean)
            Me.SetDataValue("UseSMSReplyService", m_UseSMSReplyService, Value)
        End Set
    End Property

    <DataMember()> Public Property TeacherTravelLicence() As Boolean
        Get
            Return m_TeacherTravelLicence
        End Get
        Set(ByVal Value As Boolean)
            Me.SetDataValue("TeacherTravelLicence", m_TeacherTravelLicence, Value)
        End Set
    End Property

    <DataMember()> Public Property ResourcePDALicence() As Boolean
        Get
            Return m_ResourcePDALicence
        End Get
        Set(ByVal Value As Boolean)
            Me.SetDataValue("ResourcePDALicence", m_ResourcePDALicence, Value)
        End Set
    End Property

    <DataMember()> Public Property LiveTeacherLicence() As Boolean
        Get
            Return m_LiveTeacherLicence
        End Get
        Set(ByVal Value As Boolean)
            ' This uses the same routing as the other setters: the property name
            ' "LiveTeacherLicence", the field m_LiveTeacherLicence and the new value go to
            ' SetDataValue.
            Me.SetDataValue("LiveTeacherLicence", m_LiveTeacherLicence, Value)
        End Set
    End Property

    <DataMember()> Public Property LiveParentLicence() As Boolean
        Get
            Return m_LiveParentLicence
        End Get
        Set(ByVal Value As Boolean)
            ' This is the last DataMember. Being a Boolean, it reads as False when an incoming
            ' message leaves it out, because the deserialised object starts with every field at
            ' its default.
            Me.SetDataValue("LiveParentLicence", m_LiveParentLicence, Value)
        End Set
    End Property

End Class
