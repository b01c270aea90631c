' Describes one customer's connection: identity, database pool, keys, a Status bit field and a
' payment provider, all serialised as data contract members. Read-only properties decode Status
' bits and ask CoreFunctions what the payment provider supports; none of them are serialised.
' ConnectionString builds a SQL Server connection string for either the master catalog or the
' customer's own catalog, decrypting a password with a Core.Cryptography instance. Four pairs of
' URL and key functions choose staging or live from ServerName and the test flag. Both members of
' a pair use the same test, so a URL and key read while ServerName and Status are unchanged always
' belong together.
Imports System.Security.Cryptography
Imports Tortenix.Xperios.Core.CoreFunctions
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.XperiosSettings
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization

''' <summary>
''' Only DataMember properties take part in data contract serialisation; the computed flags below
''' are rebuilt from Status and PaymentProvider on each read.
''' </summary>
<Serializable(), DataContract()>
Public Class APIConnection

	<DataMember()> Property CustomerNo As Integer
	<DataMember()> Property CustomerID As Guid
	<DataMember()> Property DatabasePool As Integer
	<DataMember()> Property CustomerKey As String
	<DataMember()> Property APIKey As String
	<DataMember()> Property CustomerName As String
	<DataMember()> Property CustomerPrefix As String
	''' <summary>
	''' Bit field read by the Is...Database properties: 1 configured, 2 demo, 4 test, 8 evaluation.
	''' For example, 5 means configured and test, and 0 clears every flag.
	''' </summary>
	<DataMember()> Property Status As Integer
	<DataMember()> Property MailDomain As String
	''' <summary>
	''' Stored as an Integer and cast to PaymentProviderEnum, with no range check, whenever a
	''' Supports... property is read.
	''' </summary>
	<DataMember()> Property PaymentProvider As Integer
	<DataMember()> Property CallingZendevioID As Guid?
	''' <summary>
	''' The empty default contains neither "local" nor "staging", so while it is unset only
	''' IsTestDatabase decides between staging and live.
	''' </summary>
	<DataMember()> Property ServerName As String = ""
	Public ReadOnly Property IsConfiguredDatabase As Boolean
		Get
			Return ((Status And 1) = 1)
		End Get
	End Property

	Public ReadOnly Property IsDemoDatabase As Boolean
		Get
			Return ((Status And 2) = 2)
		End Get
	End Property

	Public ReadOnly Property IsTestDatabase As Boolean
		Get
			Return ((Status And 4) = 4)
		End Get
	End Property

	Public ReadOnly Property IsEvaluationDatabase As Boolean
		Get
			Return ((Status And 8) = 8)
		End Get
	End Property

	''' <summary>
	''' Both capability properties delegate to CoreFunctions, which decides support for each
	''' provider.
	''' </summary>
	Public ReadOnly Property SupportsScheduledPayments As Boolean
		Get
			Return (Core.CoreFunctions.SupportsScheduledPayments(CType(PaymentProvider, PaymentProviderEnum)))
		End Get
	End Property

	Public ReadOnly Property SupportsAutomatedScheduledPayments As Boolean
		Get
			Return (Core.CoreFunctions.SupportsAutomatedScheduledPayments(CType(PaymentProvider, PaymentProviderEnum)))
		End Get
	End Property

	''' <summary>
	''' With MasterDatabase True, catalog and user are the fixed Tortenix_100001 with a 120 second
	''' timeout. Otherwise they are Tortenix_ plus the customer number, with a 240 second timeout.
	''' </summary>
	Public Function ConnectionString(Optional ByVal MasterDatabase As Boolean = False) As String
		Dim sConnectionString As String
		' Keyed with CryptographyKey, this instance decrypts whichever ciphertext the chosen
		' branch supplies.
		Dim rjCrypto As New Core.Cryptography(CryptographyKey)
		' The 0000 format pads only to at least four digits, so a six-digit number such as 100101
		' stays 100101 and gives Tortenix_100101.
		Dim CustNo As String = String.Format("{0:0000}", CustomerNo)

		If MasterDatabase Then
			sConnectionString = String.Format("Data Source=tcp:sqlvm001.example,1433;Initial Catalog={0};User ID={0};password={1};Connect Timeout=120;TrustServerCertificate=True", "Tortenix_100001", rjCrypto.DecryptData("FXPBT+GsixjvJTBRonQ8Tg=="))
		Else

			Select Case CustomerNo
				Case 100001
					' Customer 100001 reuses the master credential ciphertext but keeps its own
					' catalog name and the longer timeout.
					sConnectionString = String.Format("Data Source=tcp:sqlvm001.example,1433;Initial Catalog=Tortenix_{0};User ID=Tortenix_{0};password={1};Connect Timeout=240;TrustServerCertificate=True", CustNo, rjCrypto.DecryptData("FXPBT+GsixjvJTBRonQ8Tg=="))
				Case Else
					' A customer number with no Case below passes this empty initial value to
					' DecryptData.
					Dim sPasswd As String = ""
					' Each listed customer number maps to its own encrypted password; adding a
					' customer means adding a Case here.
					Select Case CustomerNo
						Case 100101
							sPasswd = "ENCRYPTED_DB_PASSWORD_100101"
						Case 100201
							sPasswd = "ENCRYPTED_DB_PASSWORD_100201"
						Case 100202
							sPasswd = "ENCRYPTED_DB_PASSWORD_100202"
						Case 100400
							sPasswd = "ENCRYPTED_DB_PASSWORD_100400"
						Case 100500
							sPasswd = "ENCRYPTED_DB_PASSWORD_100500"
						Case 100600
							sPasswd = "ENCRYPTED_DB_PASSWORD_100600"
						Case 110005
							sPasswd = "ENCRYPTED_DB_PASSWORD_110005"
						Case 110013
							sPasswd = "ENCRYPTED_DB_PASSWORD_110013"
						Case 110017
							sPasswd = "ENCRYPTED_DB_PASSWORD_110017"
						Case 110031
							sPasswd = "ENCRYPTED_DB_PASSWORD_110031"
						Case 110037
							sPasswd = "ENCRYPTED_DB_PASSWORD_110037"
						Case 110042
							sPasswd = "ENCRYPTED_DB_PASSWORD_110042"
						Case 110044
							sPasswd = "ENCRYPTED_DB_PASSWORD_110044"
						Case 111258
							sPasswd = "ENCRYPTED_DB_PASSWORD_111258"
						Case 111412
							sPasswd = "ENCRYPTED_DB_PASSWORD_111412"
						Case 111479
							sPasswd = "ENCRYPTED_DB_PASSWORD_111479"
						Case 111659
							sPasswd = "ENCRYPTED_DB_PASSWORD_111659"
						Case 111794
							sPasswd = "ENCRYPTED_DB_PASSWORD_111794"
						Case 111798
							sPasswd = "ENCRYPTED_DB_PASSWORD_111798"
						Case 111822
							sPasswd = "ENCRYPTED_DB_PASSWORD_111822"
						Case 112013
							sPasswd = "ENCRYPTED_DB_PASSWORD_112013"
						Case 112022
							sPasswd = "ENCRYPTED_DB_PASSWORD_112022"
						Case 112036
							sPasswd = "ENCRYPTED_DB_PASSWORD_112036"
						Case 112064
							sPasswd = "ENCRYPTED_DB_PASSWORD_112064"
						Case 112067
							sPasswd = "ENCRYPTED_DB_PASSWORD_112067"
						Case 112072
							sPasswd = "ENCRYPTED_DB_PASSWORD_112072"
						Case 112084
							sPasswd = "ENCRYPTED_DB_PASSWORD_112084"
						Case 112085
							sPasswd = "ENCRYPTED_DB_PASSWORD_112085"
						Case 112101
							sPasswd = "ENCRYPTED_DB_PASSWORD_112101"
						Case 112102
							sPasswd = "ENCRYPTED_DB_PASSWORD_112102"
						Case 112296
							sPasswd = "ENCRYPTED_DB_PASSWORD_112296"
						Case 112298
							sPasswd = "ENCRYPTED_DB_PASSWORD_112298"
						Case 112302
							sPasswd = "ENCRYPTED_DB_PASSWORD_112302"
						Case 112306
							sPasswd = "ENCRYPTED_DB_PASSWORD_112306"
						Case 112310
							sPasswd = "ENCRYPTED_DB_PASSWORD_112310"
						Case 112315
							sPasswd = "ENCRYPTED_DB_PASSWORD_112315"
						Case 112319
							sPasswd = "ENCRYPTED_DB_PASSWORD_112319"
						Case 112323
							sPasswd = "ENCRYPTED_DB_PASSWORD_112323"
						Case 112324
							sPasswd = "ENCRYPTED_DB_PASSWORD_112324"
						Case 112325
							sPasswd = "ENCRYPTED_DB_PASSWORD_112325"
						Case 112327
							sPasswd = "ENCRYPTED_DB_PASSWORD_112327"
						Case 112328
							sPasswd = "ENCRYPTED_DB_PASSWORD_112328"
						Case 999998
							sPasswd = "ENCRYPTED_DB_PASSWORD_999998"
					End Select

					' Same format as the 100001 branch; only the source of the password differs.
					sConnectionString = String.Format("Data Source=tcp:sqlvm001.example,1433;Initial Catalog=Tortenix_{0};User ID=Tortenix_{0};password={1};Connect Timeout=240;TrustServerCertificate=True", CustNo, rjCrypto.DecryptData(sPasswd))
			End Select
		End If


		Return sConnectionString
	End Function

	Public Function ContactActivityEventGridUrl() As String
		Dim Url As String

		' String.Contains is case-sensitive, so "Local" or "STAGING" does not select staging. The
		' same three-part test is repeated in all eight URL and key functions, so changing it
		' means changing each of them.
		If ServerName.Contains("local") OrElse ServerName.Contains("staging") OrElse IsTestDatabase = True Then
			Url = "https://contactactivityupdatestaging.example/api/events"
		Else
			Url = "https://contactactivityupdate.example/api/events"
		End If

		Return Url
	End Function

	Public Function ContactActivityEventGridKey() As String
		Dim Key As String

		' Picks the staging or live key under the same condition as ContactActivityEventGridUrl,
		' so the key matches that URL's endpoint.
		If ServerName.Contains("local") OrElse ServerName.Contains("staging") OrElse IsTestDatabase = True Then
			Key = ContactActivityEventGridKeyStaging
		Else
			Key = ContactActivityEventGridKeyLive
		End If

		Return Key
	End Function

	Public Function ProcessJobEventGridUrl() As String
		Dim Url As String

		' Same staging test as the other endpoint functions, applied to the process job endpoint.
		If ServerName.Contains("local") OrElse ServerName.Contains("staging") OrElse IsTestDatabase = True Then
			Url = "https://processjobstaging.example/api/events"
		Else
			Url = "https://processjob.example/api/events"
		End If

		Return Url
	End Function

	Public Function ProcessJobEventGridKey() As String
		Dim Key As String

		' Matches the key to the endpoint chosen by ProcessJobEventGridUrl.
		If ServerName.Contains("local") OrElse ServerName.Contains("staging") OrElse IsTestDatabase = True Then
			Key = ProcessJobEventGridKeyStaging
		Else
			Key = ProcessJobEventGridKeyLive
		End If

		Return Key
	End Function

	Public Function LocalisationEventGridUrl() As String
		Dim Url As String

		If ServerName.Contains("local") OrElse ServerName.Contains("staging") OrElse IsTestDatabase = True Then
			Url = "https://localisationupdatestaging.example/api/events"
		Else
			Url = "https://localisationupdate.example/api/events"
		End If

		Return Url
	End Function

	Public Function LocalisationEventGridKey() As String
		Dim Key As String

		' Matches the key to the endpoint chosen by LocalisationEventGridUrl.
		If ServerName.Contains("local") OrElse ServerName.Contains("staging") OrElse IsTestDatabase = True Then
			Key = LocalisationEventGridKeyStaging
		Else
			Key = LocalisationEventGridKeyLive
		End If

		Return Key
	End Function

	Public Function ApiCacheEventGridUrl() As String
		Dim Url As String

		If ServerName.Contains("local") OrElse ServerName.Contains("staging") OrElse IsTestDatabase = True Then
			Url = "https://apicacheupdatestaging.example/api/events"
		Else
			Url = "https://apicacheupdate.example/api/events"
		End If

		Return Url
	End Function

	Public Function ApiCacheEventGridKey() As String
		Dim Key As String

		' Matches the key to the endpoint chosen by ApiCacheEventGridUrl.
		If ServerName.Contains("local") OrElse ServerName.Contains("staging") OrElse IsTestDatabase = True Then
			Key = ApiCacheEventGridKeyStaging
		Else
			Key = ApiCacheEventGridKeyLive
		End If

		Return Key
	End Function

End Class
