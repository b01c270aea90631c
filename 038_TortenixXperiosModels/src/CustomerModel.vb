' Describes one customer record as a serializable model built on the contact base model, together
' with the SQLite statements that create its table, indexes and joined view. The constructor gives
' each property declared here a default. Text columns get empty strings so a new instance fits the
' NOT NULL columns built by GetCreateSQLite. The customer's ID is taken from the underlying
' contact, so both records share one key. The base-class overrides report a display value, the
' table name and the unique ID from these properties. Shared lists name the provider detail fields
' for each payment provider, and IsMasterDatabase singles out one customer number.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Derives from ContactBaseModel, so each customer row is keyed by the ID of a contact row, which
''' the view below joins on.
''' </summary>
Public Class CustomerModel
    Inherits ContactBaseModel

    ''' <summary>
    ''' Customer type based on the Customer no
    ''' </summary>
    Public Enum CustomerTypeEnum
        ''' <summary>
        ''' Any other type.
        ''' </summary>
        <Description("Invoiced")> Invoiced = 1

        ''' <summary>
        ''' Pay as you go customer from the Store
        ''' </summary>
        <Description("Pay as You Go")> PayAsYouGo = 2

        ''' <summary>
        ''' Like the other members, this is kept in the Integer CustomerType property as its number,
        ''' here 3.
        ''' </summary>
        <Description("AnnualCommitment")> AnnualCommitment = 3
    End Enum

    ''' <summary>
    ''' Status keeps these as a plain Integer in a smallint column; apart from Unconfigured, the
    ''' values are distinct powers of two: 1, 2, 4, 8 and 16.
    ''' </summary>
    Public Enum StatusEnum
        <Description("Unconfigured")> Unconfigured = 0
        <Description("Configured")> Configured = 1
        <Description("Maintenance Mode")> MaintenanceMode = 16

        <Description("Demo Database")> DemoDatabase = 2
        <Description("Test Database")> TestDatabase = 4
        <Description("Evaluation Database")> EvaluationDatabase = 8
    End Enum


    ''' <summary>
    ''' Federated keeps these as an Integer; the constructor starts it at 0, which is None.
    ''' </summary>
    Public Enum FederatedEnum
        <Description("None")> None = 0
        <Description("MyGovScot")> MyGovScot = 1
    End Enum

    Public Sub New()
        MyBase.New()

        ' CustomerID is read from the contact model reachable after MyBase.New has run, so the
        ' customer and contact share one Guid; the view's join on CustomerID = ContactID relies on
        ' this match.
        CustomerID = MyBase.ContactModel.ContactID
        CustomerNo = 0

        ' Strings start empty rather than Nothing because every text column in the table is
        ' declared NOT NULL.
        CustomerKey = ""
        DatabaseMinorVersion = 0
        SQLServer = 0
        DatabasePool = 0
        DatabasePassword = ""
        CustomerPrefix = ""
        CustomerSuffix = ""
        AvailableTextMsgs = 0
        CustomerNoTxt = ""
        MailDomain = ""
        Status = 0
        PaymentProvider = 0
        PaymentProviderAPIUrl = ""
        PaymentProviderPortalUrl = ""
        PaymentProviderClientKey = ""
        PaymentProviderServiceKey = ""
        PaymentProviderPassword = ""
        PaymentProviderRef = ""
        ' APIKey0 backs a NOT NULL column and so starts as Guid.Empty. APIKey1 and APIKey2 are
        ' Guid? and start as Nothing, matching their nullable columns.
        APIKey0 = Guid.Empty
        APIKey1 = Nothing
        APIKey2 = Nothing
        Federated = 0
        ' CustomerType is an Integer, so this default is stored as 1.
        CustomerType = CustomerTypeEnum.Invoiced
        CurrentUserLicences = 0
        CurrentSupportLicences = 0
        PaymentFundCode = ""
        PaymentBudgetCode = ""
        PaymentVATCode = ""
        PaymentProviderAPIClientKey = ""
        PaymentProviderAPIPassword = ""

        ' Archive is not declared in this class; its value fills the NOT NULL bit column of the
        ' same name.
        Archive = False
    End Sub

    ''' <summary>
    ''' Returns the setup statements as separate strings in run order: CREATE TABLE, four CREATE
    ''' INDEX statements, the table's tblSyncTables rows, then the view and its sync row. Each list
    ''' entry holds one statement, so callers can execute the entries one by one. The sync
    ''' statements assume tblSyncTables already exists.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim TableName = "tblCustomer"
        ' With UseMasterDatabase set to True the name becomes tblCustomerMaster, and every index
        ' name is built from it. For example, the second index becomes
        ' tblCustomerMaster_CustomerNo.
        If UseMasterDatabase Then TableName += "Master"

        Dim RetVal As New List(Of String)

        Dim Str As New System.Text.StringBuilder
        Str.AppendLine("CREATE TABLE " & TableName & "(")

        ' The key is stored as text while the property is a Guid; this column is the table's
        ' primary key.
        Str.AppendLine("  [CustomerID] [text]  Not NULL Primary Key, ")
        Str.AppendLine("  [CustomerNo] [int]  Not NULL, ")
        Str.AppendLine("  [CustomerKey] [nvarchar]  Not NULL, ")
        Str.AppendLine("  [DatabaseMinorVersion] [int]  Not NULL, ")
        Str.AppendLine("  [SQLServer] [smallint]  Not NULL, ")
        Str.AppendLine("  [DatabasePool] [smallint]  Not NULL, ")
        Str.AppendLine("  [DatabasePassword] [nvarchar]  Not NULL, ")
        Str.AppendLine("  [CustomerPrefix] [nvarchar]  Not NULL, ")
        Str.AppendLine("  [CustomerSuffix] [nvarchar]  Not NULL, ")
        Str.AppendLine("  [AvailableTextMsgs] [int]  Not NULL, ")
        Str.AppendLine("  [CustomerNoTxt] [nvarchar]  Not NULL, ")
        Str.AppendLine("  [MailDomain] [nvarchar]  Not NULL, ")
        Str.AppendLine("  [Status] [smallint]  Not NULL, ")
        Str.AppendLine("  [PaymentProvider] [int]  Not NULL, ")
        Str.AppendLine("  [PaymentProviderAPIUrl] [nvarchar]  Not NULL, ")
        Str.AppendLine("  [PaymentProviderPortalUrl] [nvarchar]  Not NULL, ")
        Str.AppendLine("  [PaymentProviderClientKey] [nvarchar]  Not NULL, ")
        Str.AppendLine("  [PaymentProviderServiceKey] [nvarchar]  Not NULL, ")
        Str.AppendLine("  [PaymentProviderPassword] [nvarchar]  Not NULL, ")
        Str.AppendLine("  [PaymentProviderRef] [nvarchar]  Not NULL, ")
        Str.AppendLine("  [APIKey0] [text]  Not NULL, ")
        ' These two are the only nullable columns backed by properties of this class, matching
        ' their Guid? types.
        Str.AppendLine("  [APIKey1] [text]  NULL, ")
        Str.AppendLine("  [APIKey2] [text]  NULL, ")
        Str.AppendLine("  [Federated] [int]  Not NULL, ")
        Str.AppendLine("  [CustomerType] [int]  Not NULL, ")
        Str.AppendLine("  [CurrentUserLicences] [int]  Not NULL, ")
        Str.AppendLine("  [CurrentSupportLicences] [int]  Not NULL, ")
        Str.AppendLine("  [PaymentFundCode] [nvarchar]  Not NULL, ")
        Str.AppendLine("  [PaymentBudgetCode] [nvarchar]  Not NULL, ")
        Str.AppendLine("  [PaymentVATCode] [nvarchar]  Not NULL, ")
        Str.AppendLine("  [PaymentProviderAPIClientKey] [nvarchar]  Not NULL, ")
        Str.AppendLine("  [PaymentProviderAPIPassword] [nvarchar]  Not NULL, ")
        Str.AppendLine("  [Archive] [bit]  Not NULL, ")
        ' The last three columns have no properties declared in this class, and the constructor
        ' does not set them.
        Str.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        Str.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        Str.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        RetVal.Add(Str.ToString)

        ' Each index gets a fresh StringBuilder so that every list entry holds exactly one
        ' statement.
        Str = New System.Text.StringBuilder
        Str.AppendLine("CREATE INDEX " & TableName & "_CustomerID On " & TableName & " (CustomerID)")
        RetVal.Add(Str.ToString)

        Str = New System.Text.StringBuilder
        Str.AppendLine("CREATE INDEX " & TableName & "_CustomerNo On " & TableName & " (CustomerNo)")
        RetVal.Add(Str.ToString)

        Str = New System.Text.StringBuilder
        Str.AppendLine("CREATE INDEX " & TableName & "_CustomerPrefix On " & TableName & " (CustomerPrefix)")
        RetVal.Add(Str.ToString)

        Str = New System.Text.StringBuilder
        Str.AppendLine("CREATE INDEX " & TableName & "_CustomerSuffix On " & TableName & " (CustomerSuffix)")
        RetVal.Add(Str.ToString)

        ' Deleting the table's tblSyncTables row before inserting it again leaves one row for this
        ' table name when the statements are rerun. The inserted row carries 2 as its second
        ' value.
        RetVal.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        RetVal.Add("Insert into tblSyncTables values ('" & TableName & "',2)")

        Str = New System.Text.StringBuilder
        ' These blank lines and the comment lines that follow form the start of the view's SQL
        ' text.
        Str.AppendLine("")

        Str.AppendLine("")

        Str.AppendLine("-- DO NOT REMOVE THE VERSION NO")
        Str.AppendLine("-- It is used by VSEditor to generate code.  Update the version number if the design of the view changes")
        Str.AppendLine("-- Version=3")

        ' Built as one multi-line string, so the comment lines above travel with the view
        ' definition as a single statement.
        Str.AppendLine("CREATE VIEW [vw_Customer]")
        Str.AppendLine("AS")
        ' The inner join drops any customer whose ID has no matching contact row. ContactName
        ' comes from tblContact, and the remaining columns come from tblCustomer.
        Str.AppendLine("select	CustomerNo, ")
        Str.AppendLine("		ContactName, ")
        Str.AppendLine("		CustomerID, ")
        Str.AppendLine("		CustomerKey, ")
        Str.AppendLine("		CustomerPrefix, ")
        Str.AppendLine("		CustomerSuffix, ")
        Str.AppendLine("		AvailableTextMsgs, ")
        Str.AppendLine("		CustomerNoTxt,")
        Str.AppendLine("        Status, ")
        Str.AppendLine("		DatabasePool,")
        Str.AppendLine("		DatabaseMinorVersion,")
        Str.AppendLine("		MailDomain,")
        Str.AppendLine("		PaymentProvider,")
        Str.AppendLine("		Federated,")
        Str.AppendLine("		CustomerType,")
        Str.AppendLine("		CurrentUserLicences,")
        ' Archive is qualified with the table name so the view selects the customer table's
        ' column.
        Str.AppendLine("		tblCustomer.Archive")
        Str.AppendLine("			from tblCustomer ")
        Str.AppendLine("			inner join tblContact on CustomerID = ContactID")
        Str.AppendLine("")

        RetVal.Add(Str.ToString)
        ' The 3 inserted here equals the Version line written into the view text, so both must
        ' change together when the view's design changes.
        RetVal.Add("Insert into tblSyncTables values ('vw_Customer',3)")

        Return RetVal
    End Function

    ''' <summary>
    ''' Set from the contact's ID in the constructor and returned as RecordUniqueID.
    ''' </summary>
    <DataMember()>
    Public Property CustomerID As Guid

    ''' <summary>
    ''' Used as the display value and tested by IsMasterDatabase; it starts at 0.
    ''' </summary>
    <DataMember()>
    Public Property CustomerNo As Integer


    <DataMember()>
    Public Property CustomerKey As String
    <DataMember()>
    Public Property DatabaseMinorVersion As Integer
    <DataMember()>
    Public Property SQLServer As Integer
    <DataMember()>
    Public Property DatabasePool As Integer
    <DataMember()>
    Public Property DatabasePassword As String
    <DataMember()>
    Public Property CustomerPrefix As String
    <DataMember()>
    Public Property CustomerSuffix As String


    <DataMember()>
    Public Property AvailableTextMsgs As Integer

    <DataMember()>
    Public Property CustomerNoTxt As String


    <DataMember()>
    Public Property MailDomain As String

    ''' <summary>
    ''' Holds a StatusEnum value as an Integer. It starts at 0, which is Unconfigured.
    ''' </summary>
    <DataMember()>
    Public Property Status As Integer

    <DataMember()>
    Public Property PaymentProvider As Integer

    <DataMember()>
    Public Property PaymentProviderAPIUrl As String
    <DataMember()>
    Public Property PaymentProviderPortalUrl As String
    <DataMember()>
    Public Property PaymentProviderClientKey As String
    <DataMember()>
    Public Property PaymentProviderServiceKey As String
    <DataMember()>
    Public Property PaymentProviderPassword As String
    <DataMember()>
    Public Property PaymentProviderRef As String
    <DataMember()>
    Public Property APIKey0 As Guid


    <DataMember()>
    Public Property APIKey1 As Guid?


    <DataMember()>
    Public Property APIKey2 As Guid?


    <DataMember()>
    Public Property Federated As Integer
    ''' <summary>
    ''' The customer type based on the Customer Number
    ''' </summary>
    <DataMember()>
    Public Property CustomerType As Integer
    <DataMember()>
    Public Property CurrentUserLicences As Integer


    <DataMember()>
    Public Property CurrentSupportLicences As Integer
    <DataMember()>
    Public Property PaymentFundCode As String
    <DataMember()>
    Public Property PaymentBudgetCode As String
    <DataMember()>
    Public Property PaymentVATCode As String
    <DataMember()>
    Public Property PaymentProviderAPIClientKey As String
    <DataMember()>
    Public Property PaymentProviderAPIPassword As String

    ''' <summary>
    ''' Describes the record by its customer number, so customer 100001 reads "100001" and a new
    ''' instance reads "0".
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return CustomerNo.ToString
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            ' Returns a fixed table name; it does not depend on any property of the instance.
            Return "tblCustomer"
        End Get
    End Property

    ''' <summary>
    ''' Returns CustomerID, which the constructor copies from the contact's ID.
    ''' </summary>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return CustomerID
        End Get
    End Property

    ''' <summary>
    ''' Each requirement list is one shared instance per type. Its property returns that same object
    ''' every time, so an item added or removed through it is seen by every caller.
    ''' </summary>
    Private Shared _ZendevioPayRequirments As New List(Of Core.DataEnums.PaymentProviderDetailsEnum)
    ''' <summary>
    ''' Unlike the other providers, this list and TortenixPayRequirments start empty.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioPayRequirments As List(Of Core.DataEnums.PaymentProviderDetailsEnum)
        Get
            Return _ZendevioPayRequirments
        End Get
    End Property

    Private Shared _TortenixPayRequirments As New List(Of Core.DataEnums.PaymentProviderDetailsEnum)
    Public Shared ReadOnly Property TortenixPayRequirments As List(Of Core.DataEnums.PaymentProviderDetailsEnum)
        Get
            Return _TortenixPayRequirments
        End Get
    End Property

    ''' <summary>
    ''' Each list holds the PaymentProviderDetailsEnum members for one provider, in the order
    ''' written. The lists overlap and differ only in which members they include.
    ''' </summary>
    Private Shared _WorldPayRequirments As New List(Of Core.DataEnums.PaymentProviderDetailsEnum) From {
            DataEnums.PaymentProviderDetailsEnum.ApiClientKey,
            DataEnums.PaymentProviderDetailsEnum.ApiUserName,
            DataEnums.PaymentProviderDetailsEnum.ApiPassword,
            DataEnums.PaymentProviderDetailsEnum.MerchantCode,
            DataEnums.PaymentProviderDetailsEnum.DisplayName
        }

    Public Shared ReadOnly Property WorldPayRequirments As List(Of Core.DataEnums.PaymentProviderDetailsEnum)
        Get
            Return _WorldPayRequirments
        End Get
    End Property

    ''' <summary>
    ''' This list has no API credentials; it uses InstallationId, SecretKey and ReplyPass plus
    ''' DisplayName.
    ''' </summary>
    Private Shared _WorldPayGatewayRequirments As New List(Of Core.DataEnums.PaymentProviderDetailsEnum) From {
            DataEnums.PaymentProviderDetailsEnum.InstallationId,
            DataEnums.PaymentProviderDetailsEnum.SecretKey,
            DataEnums.PaymentProviderDetailsEnum.ReplyPass,
            DataEnums.PaymentProviderDetailsEnum.DisplayName
        }

    Public Shared ReadOnly Property WorldPayGatewayRequirments As List(Of Core.DataEnums.PaymentProviderDetailsEnum)
        Get
            Return _WorldPayGatewayRequirments
        End Get
    End Property

    Private Shared _SagePayRequirments As New List(Of Core.DataEnums.PaymentProviderDetailsEnum) From {
            DataEnums.PaymentProviderDetailsEnum.InstallationId,
            DataEnums.PaymentProviderDetailsEnum.ApiUserName,
            DataEnums.PaymentProviderDetailsEnum.ApiPassword,
            DataEnums.PaymentProviderDetailsEnum.MerchantCode,
            DataEnums.PaymentProviderDetailsEnum.DisplayName
        }

    Public Shared ReadOnly Property SagePayRequirments As List(Of Core.DataEnums.PaymentProviderDetailsEnum)
        Get
            Return _SagePayRequirments
        End Get
    End Property

    Private Shared _CivicaIconRequirments As New List(Of Core.DataEnums.PaymentProviderDetailsEnum) From {
            DataEnums.PaymentProviderDetailsEnum.InstallationId,
            DataEnums.PaymentProviderDetailsEnum.ApiPassword,
            DataEnums.PaymentProviderDetailsEnum.MerchantCode,
            DataEnums.PaymentProviderDetailsEnum.DisplayName
        }
    Public Shared ReadOnly Property CivicaIconRequirments As List(Of Core.DataEnums.PaymentProviderDetailsEnum)
        Get
            Return _CivicaIconRequirments
        End Get
    End Property

    Private Shared _CivicaPaylinkRequirments As New List(Of Core.DataEnums.PaymentProviderDetailsEnum) From {
            DataEnums.PaymentProviderDetailsEnum.ApiClientKey,
            DataEnums.PaymentProviderDetailsEnum.InstallationId,
            DataEnums.PaymentProviderDetailsEnum.ApiUserName,
            DataEnums.PaymentProviderDetailsEnum.ApiPassword,
            DataEnums.PaymentProviderDetailsEnum.SecretKey,
            DataEnums.PaymentProviderDetailsEnum.DisplayName
        }
    Public Shared ReadOnly Property CivicaPaylinkRequirments As List(Of Core.DataEnums.PaymentProviderDetailsEnum)
        Get
            Return _CivicaPaylinkRequirments
        End Get
    End Property

    ''' <summary>
    ''' DisplayName appears in six of the eight populated lists. Only this two-entry list and the
    ''' three-entry list below leave it out.
    ''' </summary>
    Private Shared _StripeCardRequirments As New List(Of Core.DataEnums.PaymentProviderDetailsEnum) From {
            DataEnums.PaymentProviderDetailsEnum.ApiClientKey,
            DataEnums.PaymentProviderDetailsEnum.ApiUserName
        }
    Public Shared ReadOnly Property StripeCardRequirments As List(Of Core.DataEnums.PaymentProviderDetailsEnum)
        Get
            Return _StripeCardRequirments
        End Get
    End Property

    Private Shared _GovPayRequirments As New List(Of Core.DataEnums.PaymentProviderDetailsEnum) From {
            DataEnums.PaymentProviderDetailsEnum.InstallationId,
            DataEnums.PaymentProviderDetailsEnum.ApiPassword,
            DataEnums.PaymentProviderDetailsEnum.MerchantCode
        }
    Public Shared ReadOnly Property GovPayRequirments As List(Of Core.DataEnums.PaymentProviderDetailsEnum)
        Get
            Return _GovPayRequirments
        End Get
    End Property

    ''' <summary>
    ''' At seven entries this is the longest list; it holds every member used in the other lists
    ''' except SecretKey.
    ''' </summary>
    Private Shared _Pay360Requirments As New List(Of Core.DataEnums.PaymentProviderDetailsEnum) From {
            DataEnums.PaymentProviderDetailsEnum.ApiClientKey,
            DataEnums.PaymentProviderDetailsEnum.InstallationId,
            DataEnums.PaymentProviderDetailsEnum.ApiUserName,
            DataEnums.PaymentProviderDetailsEnum.ApiPassword,
            DataEnums.PaymentProviderDetailsEnum.MerchantCode,
            DataEnums.PaymentProviderDetailsEnum.ReplyPass,
            DataEnums.PaymentProviderDetailsEnum.DisplayName
        }
    Public Shared ReadOnly Property Pay360Requirments As List(Of Core.DataEnums.PaymentProviderDetailsEnum)
        Get
            Return _Pay360Requirments
        End Get
    End Property

    ''' <summary>
    ''' True only when CustomerNo equals 100001. A new instance starts at 0, so it stays False until
    ''' CustomerNo is set.
    ''' </summary>
    Public ReadOnly Property IsMasterDatabase As Boolean
        Get
            Return CustomerNo = 100001
        End Get
    End Property


End Class
