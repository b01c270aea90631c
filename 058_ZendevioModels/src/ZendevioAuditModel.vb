Imports Tortenix.Core
Imports System.ComponentModel
Imports System.Runtime.Serialization

''' <summary>
''' One audit record for an event on a Zendevio object, with the device and network details
''' captured at the time. Every property is a DataMember, so adding or renaming one changes the
''' serialized shape.
''' </summary>
Public Class ZendevioAuditModel
    Inherits ListBaseModel

#Region " Enumerations "
    ''' <summary>
    ''' Types start at 1; 0 is Unknown, the value of a type never set. The Description text is
    ''' only for display. ZendevioAuditType stores the number, so renumbering changes the meaning
    ''' of records already serialized.
    ''' </summary>
    Public Enum ZendevioAuditTypeEnum ' Custom Enum
        <Description("Unknown")>
        Unknown = 0
        <Description("Account Created")>
        AccountCreated = 1
        <Description("Login")>
        Login = 2
        <Description("Deleted")>
        Deleted = 3
        <Description("Modified")>
        Modified = 4
    End Enum
#End Region

#Region " Properties "

#Region " MetaProperties "

#End Region


    ''' <summary>
    ''' Each new instance gets a fresh key. To represent an existing record, set this from the
    ''' stored value.
    ''' </summary>
    Private _ZendevioAudit As Guid = Guid.NewGuid
    ''' <summary>
    ''' (Guid) Primary Key: A unique identifier of type Guid for the _Entities. - Unique identifier of a record in the ZendevioAudit table.
    ''' </summary>         
    <DataMember>
    Public Property ZendevioAudit() As Guid
        Get
            Return _ZendevioAudit
        End Get
        Set(ByVal value As Guid)
            _ZendevioAudit = value
        End Set
    End Property

    ''' <summary>
    ''' Guid.Empty means no object has been assigned yet, and nothing in this class rejects it.
    ''' </summary>
    Private _ZendevioID As Guid = Guid.Empty
    ''' <summary>
    ''' (Guid) Alternate Key: _Entities: Scrubble, CreatorMember, RoleType, Roles Alternate Key. A system wide unique identifier of type Guid for selected relevant _Entities. - This is the identification of the Zendevio Object to record the audit message.
    ''' </summary>         
    <DataMember>
    Public Property ZendevioID() As Guid
        Get
            Return _ZendevioID
        End Get
        Set(ByVal value As Guid)
            _ZendevioID = value
        End Set
    End Property

    ''' <summary>
    ''' Date.Now is local time taken when the object is built, not when it is saved. It carries
    ''' no offset, unlike the DateTimeOffset used by the room models.
    ''' </summary>
    Private _ZendevioAuditDateStamp As Date = Date.Now
    ''' <summary>
    ''' (Date) DateStamp of the ZendevioAudit.
    ''' </summary>         
    <DataMember>
    Public Property ZendevioAuditDateStamp() As Date
        Get
            Return _ZendevioAuditDateStamp
        End Get
        Set(ByVal value As Date)
            _ZendevioAuditDateStamp = value
        End Set
    End Property


    ''' <summary>
    ''' Kept as Int32 rather than the enum, so any number is accepted; cast to
    ''' ZendevioAuditTypeEnum to read it. A new record defaults to AccountCreated (1).
    ''' </summary>
    Private _ZendevioAuditType As Int32 = ZendevioAuditTypeEnum.AccountCreated
    ''' <summary>
    ''' (Integer) Constrained Attribute: Type of Audit. A predefined set of values assigned to a record for easier identification and control.
    ''' </summary>         
    <DataMember>
    Public Property ZendevioAuditType() As Int32
        Get
            Return _ZendevioAuditType
        End Get
        Set(ByVal value As Int32)
            _ZendevioAuditType = value
        End Set
    End Property

    ''' <summary>
    ''' Text fields start as an empty string rather than Nothing, so an unset value reads as
    ''' empty. The setter still accepts Nothing.
    ''' </summary>
    Private _PlatformOS As String = ""
    ''' <summary>
    ''' (String) Attribute: Platform OS Name.
    ''' </summary>         
    <DataMember>
    Public Property PlatformOS() As String
        Get
            Return _PlatformOS
        End Get
        Set(ByVal value As String)
            _PlatformOS = value
        End Set
    End Property

    Private _PlatformName As String = ""
    ''' <summary>
    ''' (String) Attribute: Platform Name.
    ''' </summary>         
    <DataMember>
    Public Property PlatformName() As String
        Get
            Return _PlatformName
        End Get
        Set(ByVal value As String)
            _PlatformName = value
        End Set
    End Property

    Private _PlatformVersion As String = ""
    ''' <summary>
    ''' (String) Attribute: Platform Version.
    ''' </summary>         
    <DataMember>
    Public Property PlatformVersion() As String
        Get
            Return _PlatformVersion
        End Get
        Set(ByVal value As String)
            _PlatformVersion = value
        End Set
    End Property

    Private _PlatformProduct As String = ""
    ''' <summary>
    ''' (String) Attribute: Platform Product.
    ''' </summary>         
    <DataMember>
    Public Property PlatformProduct() As String
        Get
            Return _PlatformProduct
        End Get
        Set(ByVal value As String)
            _PlatformProduct = value
        End Set
    End Property

    Private _PlatformManufacturer As String = ""
    ''' <summary>
    ''' (String) Attribute: Platform Manufacturer.
    ''' </summary>         
    <DataMember>
    Public Property PlatformManufacturer() As String
        Get
            Return _PlatformManufacturer
        End Get
        Set(ByVal value As String)
            _PlatformManufacturer = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; no address format is checked here.
    ''' </summary>
    Private _IP4Address As String = ""
    ''' <summary>
    ''' (String) Attribute: IP4 Address.
    ''' </summary>         
    <DataMember>
    Public Property IP4Address() As String
        Get
            Return _IP4Address
        End Get
        Set(ByVal value As String)
            _IP4Address = value
        End Set
    End Property

    Private _IP6Address As String = ""
    ''' <summary>
    ''' (String) Attribute: IP6 Address.
    ''' </summary>         
    <DataMember>
    Public Property IP6Address() As String
        Get
            Return _IP6Address
        End Get
        Set(ByVal value As String)
            _IP6Address = value
        End Set
    End Property

    ''' <summary>
    ''' Free text; this class neither parses nor checks the XML.
    ''' </summary>
    Private _AuditDetailsXML As String = ""
    ''' <summary>
    ''' (String) Attribute: Audit Details XML.
    ''' </summary>   
    <DataMember>
    Public Property AuditDetailsXML() As String
        Get
            Return _AuditDetailsXML
        End Get
        Set(ByVal value As String)
            _AuditDetailsXML = value
        End Set
    End Property

    ''' <summary>
    ''' The three AuditDetailsXML flags are plain booleans, all False on a new instance. Nothing
    ''' in this class sets or links them, and they are serialized with the record.
    ''' </summary>
    Private _AuditDetailsXML_Modified As Boolean = False
    <DataMember>
    Public Property AuditDetailsXML_Modified() As Boolean
        Get
            Return _AuditDetailsXML_Modified
        End Get
        Set(ByVal value As Boolean)
            _AuditDetailsXML_Modified = value
        End Set
    End Property

    Private _AuditDetailsXML_Read As Boolean = False
    <DataMember>
    Public Property AuditDetailsXML_Read() As Boolean
        Get
            Return _AuditDetailsXML_Read
        End Get
        Set(ByVal value As Boolean)
            _AuditDetailsXML_Read = value
        End Set
    End Property

    Private _AuditDetailsXML_Reading As Boolean = False
    <DataMember>
    Public Property AuditDetailsXML_Reading() As Boolean
        Get
            Return _AuditDetailsXML_Reading
        End Get
        Set(ByVal value As Boolean)
            _AuditDetailsXML_Reading = value
        End Set
    End Property

#Region " Constructure "

#End Region

#End Region

End Class
