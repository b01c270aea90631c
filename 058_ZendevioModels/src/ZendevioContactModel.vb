' Holds one contact's account, profile and address data as a serializable model, with each stored
' value marked DataMember. Roles and languages are kept as Integer sums of the single-bit
' ZendevioRoleEnum and ZendevioLanguageEnum values from the other part of this partial class.
' EmailSignIn has no stored field of its own: it reads and writes the "emailAddress" entry in
' Identities, and falls back to Email when reading. New gives a random ID and leaves most strings
' and the lists Nothing. SetDefaults fills the strings with "" and creates empty lists, but it
' sets the ID to Guid.Empty, so calling it after New discards that ID.
Imports Tortenix.Core
Imports System.ComponentModel
Imports System.Runtime.Serialization

Partial Public Class ZendevioContactModel
    Inherits ListBaseModel

    <DataMember>
    Public Property ZendevioID As Guid
    <DataMember>
    Public Property ZendevioName As String
    ''' <summary>
    ''' Stores combined ZendevioRoleEnum bits, not a single enum value.
    ''' </summary>
    <DataMember>
    Public Property ZendevioRole As Integer
    <DataMember>
    Public Property TermsAndConditionsAgreed As Date?
    <DataMember>
    Public Property LastLoggedIn As Date?
    ''' <summary>
    ''' Stores combined ZendevioLanguageEnum bits. None (0) means no languages.
    ''' </summary>
    <DataMember>
    Public Property ZendevioLanguage As Integer
    <DataMember>
    Public Property DisplayName As String 'Core Contact name
    <DataMember>
    Public Property GivenName As String
    <DataMember>
    Public Property Surname As String
    <DataMember>
    Public Property StreetAddress As String
    <DataMember>
    Public Property City As String
    <DataMember>
    Public Property State As String
    <DataMember>
    Public Property Country As String 'Full Name in English
    <DataMember>
    Public Property CountryCode As String 'ISO2 country code.
    <DataMember>
    Public Property PostalCode As String
    <DataMember>
    Public Property UserType As String
    <DataMember>
    Public Property Title As String
    <DataMember>
    Public Property Landline As String
    <DataMember>
    Public Property Email As String
    <DataMember>
    Public Property DOB As Date?
    <DataMember>
    Public Property Mobile As String
    <DataMember>
    Public Property Addressline2 As String
    <DataMember>
    Public Property UserPrincipalName As String
    <DataMember>
    Public Property CreationType As String
    <DataMember>
    Public Property Valid As Boolean
    <DataMember>
    Public Property Password As String
    <DataMember>
    Public Property OtherEmails As List(Of String)
    <DataMember>
    Public Property Nationality As String
    <DataMember>
    Public Property NationalityCode As String
    <DataMember>
    Public Property LanguageCode As String 'The user's preffer language (generic logins)
    <DataMember>
    Public Property FirstLanguageCode As String
    <DataMember>
    Public Property StripeCustID As String
    <DataMember>
    Public Property StripeCustIDTest As String
    <DataMember>
    Public Property Thumbnail As Byte()
    <DataMember>
    Public Property AccountEnabled As Boolean
    <DataMember>
    Public Property acs_user_id As String
    <DataMember>
    Public Property Identities As List(Of ZendevioIdentity)
    ''' <summary>
    ''' The sign-in names a new account is created with (Type "emailAddress", Value the address).
    ''' </summary>
    <DataMember>
    Public Property SignInNamesList As List(Of SignInNames)

    ''' <summary>
    ''' The address of the "emailAddress" identity, else Email. Setting it writes that identity,
    ''' adding it (and the list) when missing.
    ''' </summary>
    Public Property EmailSignIn As String
        Get
            ' Only the first identity whose SignInType equals "emailAddress" counts. When
            ' Identities is Nothing, the ?. operator yields Nothing, so the getter falls through
            ' to Email.
            Dim Identity = Identities?.Where(Function(x) x.SignInType = "emailAddress").FirstOrDefault
            If Identity IsNot Nothing Then Return Identity.IssuerAssignedId
            Return Email
        End Get
        Set(value As String)
            ' Creating the list here lets a model made by New, where Identities is Nothing, take a
            ' sign-in address without a prior SetDefaults call.
            If Identities Is Nothing Then Identities = New List(Of ZendevioIdentity)
            Dim Identity = Identities.Where(Function(x) x.SignInType = "emailAddress").FirstOrDefault
            If Identity Is Nothing Then
                Identity = New ZendevioIdentity With {.SignInType = "emailAddress"}
                Identities.Add(Identity)
            End If
            ' Setting Nothing keeps the identity with a Nothing address instead of removing it, so
            ' the getter then returns Nothing rather than falling back to Email.
            Identity.IssuerAssignedId = value
        End Set
    End Property
    <DataMember>
    Public Property ForcePasswordReset As Boolean = False
    <DataMember>
    Public Property isFollowing As Boolean

    <DataMember>
    Public Property IncludesSQLData As Boolean
    <DataMember>
    Public Property IncludesThumbnail As Boolean
    <DataMember>
    Public Property ErrorDsc As String

    ''' <summary>
    ''' ZendevioRoleEnum.None and ZendevioLanguageEnum.None are both 0, so a new contact has no role
    ''' or language bits set.
    ''' </summary>
    Public Sub New()
        ZendevioID = Guid.NewGuid
        ZendevioName = Nothing
        ZendevioRole = ZendevioRoleEnum.None
        TermsAndConditionsAgreed = Nothing
        LastLoggedIn = Nothing
        ZendevioLanguage = ZendevioLanguageEnum.None
    End Sub

    Public Sub SetDefaults()
        ZendevioID = Guid.Empty
        ZendevioName = ""
        UserPrincipalName = ""
        Email = ""
        DisplayName = ""
        GivenName = ""
        Surname = ""
        StreetAddress = ""
        City = ""
        State = ""
        PostalCode = ""
        Country = ""
        CountryCode = ""
        Nationality = ""
        NationalityCode = ""
        LanguageCode = ""
        FirstLanguageCode = ""
        UserType = ""
        Title = ""
        Landline = ""
        DOB = Nothing
        Mobile = ""
        Addressline2 = ""
        Password = ""
        ' Valid is the only Boolean reset here. Role, language, TermsAndConditionsAgreed,
        ' LastLoggedIn, AccountEnabled, ForcePasswordReset, isFollowing, the Includes flags and
        ' SignInNamesList keep whatever they held.
        Valid = True
        CreationType = ""
        ErrorDsc = ""
        OtherEmails = New List(Of String)
        ' A fresh empty Identities list drops any sign-in address, so EmailSignIn reads Email, now
        ' "", until it is set again.
        Identities = New List(Of ZendevioIdentity)
        StripeCustID = ""
        StripeCustIDTest = ""
        ' Thumbnail becomes Nothing, not an empty array, unlike the string fields that become "".
        Thumbnail = Nothing
        acs_user_id = ""
    End Sub

End Class
