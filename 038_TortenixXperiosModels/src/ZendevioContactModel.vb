' Describes a user contact for transfer: keys, role and language bit sets, personal and address
' details, Stripe customer ids, a thumbnail and sign-in identities held as ZendevioIdentity items.
' Role and language are stored as Integers that combine the bits of the two nested enums. Most
' properties start at their type defaults, so strings and lists are Nothing until SetDefaults
' fills them. Call it before code that reads those strings or adds to OtherEmails or Identities.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ValidationUtils

Public Class ZendevioContactModel
	Inherits ListBaseModel

	''' <summary>
	''' Each value is a distinct bit, so roles can be combined in ZendevioRole; Administrator plus
	''' Translator gives 5.
	''' </summary>
	Public Enum ZendevioRoleEnum
		<Description("None")>
		None = 0
		<Description("Administrator")>
		Administrator = 1
		<Description("Moderator")>
		Moderator = 2
		<Description("Translator")>
		Translator = 4
		<Description("Organisation")>
		Organisation = 8192
	End Enum

	''' <summary>
	''' Each member is a separate power of two, assigned out of alphabetical order, so languages
	''' combine like roles; Spanish plus Welsh gives 65537.
	''' </summary>
	Public Enum ZendevioLanguageEnum

		<Description("None")>
		None = 0
		<Description("Chinese")>
		Chinese = 8
		<Description("Danish")>
		Danish = 16
		<Description("Dutch")>
		Dutch = 32
		<Description("Estonian")>
		Estonian = 64
		<Description("Finnish")>
		Finnish = 128
		<Description("French")>
		French = 2
		<Description("German")>
		German = 4
		<Description("Hindi")>
		Hindi = 256
		<Description("Icelandic")>
		Icelandic = 512
		<Description("Italian")>
		Italian = 1024
		<Description("Japanese")>
		Japanese = 2048
		<Description("Norwegian")>
		Norwegian = 4096
		<Description("Punjabi")>
		Punjabi = 8192
		<Description("Russian")>
		Russian = 16384
		<Description("Spanish")>
		Spanish = 1
		<Description("Swedish")>
		Swedish = 32768
		<Description("Welsh")>
		Welsh = 65536

	End Enum

	<DataMember()>
	Public Property ZendevioID As Guid
	''' <summary>
	''' Holds ZendevioRoleEnum bits as a plain Integer; 0 is None.
	''' </summary>
	<DataMember()>
	Public Property ZendevioRole As Integer
	<DataMember()>
	Public Property TermsAndConditionsAgreed As Date?
	<DataMember()>
	Public Property LastLoggedIn As Date?
	''' <summary>
	''' Holds ZendevioLanguageEnum bits; French plus German gives 6.
	''' </summary>
	<DataMember()>
	Public Property ZendevioLanguage As Integer
	<DataMember()>
	Public Property DisplayName As String
	<DataMember()>
	Public Property GivenName As String
	<DataMember()>
	Public Property Surname As String
	<DataMember()>
	Public Property StreetAddress As String
	<DataMember()>
	Public Property City As String
	<DataMember()>
	Public Property State As String
	<DataMember()>
	Public Property Country As String
	<DataMember()>
	Public Property CountryCode As String
	<DataMember()>
	Public Property PostalCode As String
	<DataMember()>
	Public Property UserType As String
	<DataMember()>
	Public Property Title As String
	<DataMember()>
	Public Property Landline As String
	<DataMember()>
	Public Property Email As String
	<DataMember()>
	Public Property DOB As Date?
	<DataMember()>
	Public Property Mobile As String
	<DataMember()>
	Public Property Addressline2 As String
	<DataMember()>
	Public Property UserPrincipalName As String
	<DataMember()>
	Public Property CreationType As String
	<DataMember()>
	Public Property Valid As Boolean
	<DataMember()>
	Public Property Password As String
	<DataMember()> Public Property OtherEmails As List(Of String)
	<DataMember>
	Public Property Nationality As String

	<DataMember>
	Public Property NationalityCode As String

	<DataMember>
	Public Property LanguageCode As String

	<DataMember>
	Public Property FirstLanguageCode As String

	<DataMember()>
	Public Property StripeCustID As String
	<DataMember()>
	Public Property StripeCustIDTest As String
	<DataMember()>
	Public Property Thumbnail As Byte()

	<DataMember()>
	Public Property AccountEnabled As Boolean

	<DataMember()>
	Public Property acs_user_id As String

	<DataMember()>
	Public Property Identities As List(Of ZendevioIdentity)

	''' <summary>
	''' SetDefaults does not touch this flag, so it keeps False or whatever was set earlier.
	''' </summary>
	<DataMember()>
	Public Property ForcePasswordReset As Boolean = False

	<DataMember()>
	Public Property ErrorDsc As String

	''' <summary>
	''' Resets most fields: strings to empty, ZendevioID to Guid.Empty, DOB and Thumbnail to
	''' Nothing, lists to new empty lists, and Valid to True. ZendevioRole, ZendevioLanguage,
	''' TermsAndConditionsAgreed, LastLoggedIn, AccountEnabled and ForcePasswordReset keep their
	''' current values.
	''' </summary>
	Public Sub SetDefaults()
		ZendevioID = Guid.Empty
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
		' Valid is the only flag set here, and it is set to True, so a reset contact counts as
		' valid until marked otherwise.
		Valid = True
		CreationType = ""
		ErrorDsc = ""

		' New lists replace the old ones rather than clearing them, so a list a caller still holds
		' keeps its items.
		OtherEmails = New List(Of String)
		Identities = New List(Of ZendevioIdentity)
		StripeCustID = ""
		StripeCustIDTest = ""
		Thumbnail = Nothing
		acs_user_id = ""
	End Sub

End Class
