' Holds one account of a given type linked to a user as a serializable record, with a fresh key
' for each instance. AccountTypeEnum names the account types and attaches display text to each
' through Description attributes, while the stored AccountType stays a plain integer. The
' constructor sets every field to a new key, an empty string, zero, False or Nothing.
Imports System.ComponentModel

''' <summary>
''' Business Model Class for the tblUserAccount table
''' </summary>
Public Class UserAccountModel
    Inherits Core.ListBaseModel

    ''' <summary>
    ''' The members have fixed integer values 0 to 5 so they can be stored in AccountType. Their
    ''' Description text, from System.ComponentModel, can differ from the member name, e.g. "MS 365"
    ''' for MS365.
    ''' </summary>
    Public Enum AccountTypeEnum
        <Description("Zendevio")> Zendevio = 0
        <Description("MS 365")> MS365 = 1
        <Description("GMail")> GMail = 2
        <Description("X")> X = 3
        <Description("Facebook")> FaceBook = 4
        <Description("LinkedIN")> LinkedIN = 5
    End Enum

    Private _UserAccount As Guid
    Private _UserID As Guid
    ''' <summary>
    ''' This is held as Int32 rather than AccountTypeEnum, so any integer can be set. The default 0
    ''' is Zendevio.
    ''' </summary>
    Private _AccountType As Int32
    Private _Username As String
    Private _RefreshToken As String
    Private _Expires As Date?
    Private _LastLogin As Date?
    Private _ReadEmail As Boolean
    Private _SendEmail As Boolean

    <System.Runtime.Serialization.DataMember()>
    Public Property UserAccount As Guid
        Get
            Return _UserAccount
        End Get
        Set(value As Guid)
            _UserAccount = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property UserID As Guid
        Get
            Return _UserID
        End Get
        Set(value As Guid)
            _UserID = value
        End Set
    End Property

    ''' <summary>
    ''' Casting this value to AccountTypeEnum with CType raises no error for a value outside 0 to 5,
    ''' because .NET enums accept any value of their underlying type.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property AccountType As Int32
        Get
            Return _AccountType
        End Get
        Set(value As Int32)
            _AccountType = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Username As String
        Get
            Return _Username
        End Get
        Set(value As String)
            _Username = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property RefreshToken As String
        Get
            Return _RefreshToken
        End Get
        Set(value As String)
            _RefreshToken = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Expires As Date?
        Get
            Return _Expires
        End Get
        Set(value As Date?)
            _Expires = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property LastLogin As Date?
        Get
            Return _LastLogin
        End Get
        Set(value As Date?)
            _LastLogin = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property ReadEmail As Boolean
        Get
            Return _ReadEmail
        End Get
        Set(value As Boolean)
            _ReadEmail = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property SendEmail As Boolean
        Get
            Return _SendEmail
        End Get
        Set(value As Boolean)
            _SendEmail = value
        End Set
    End Property

    ''' <summary>
    ''' A new Guid is made on every call, so code that loads a stored account has to overwrite
    ''' UserAccount. AccountType 0 is Zendevio, and the 0 assigned to ReadEmail and SendEmail
    ''' converts to False.
    ''' </summary>
    Sub New()

        UserAccount = Guid.NewGuid

        UserID = Guid.Empty
        AccountType = 0
        Username = ""
        RefreshToken = ""
        Expires = Nothing
        LastLogin = Nothing
        ReadEmail = 0
        SendEmail = 0
    End Sub

End Class
