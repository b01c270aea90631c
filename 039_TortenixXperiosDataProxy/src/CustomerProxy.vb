' Serves customer data from two sources: a local SQLite table and remote Customer/ endpoints
' reached through the inherited GetModelListAsync. The local table is tblCustomer, or
' tblCustomerMaster when UseMasterDatabase is set. ValidateLocalTable drops and rebuilds that
' table whenever its recorded version is not 2. LookupSQL and ReadLookup then turn its rows into
' LKCustomerModel objects. The constructors set UseMasterDatabase, which fixes the table name for
' both ValidateLocalTable and LookupSQL, and the private interface members route ICustomerProxy
' calls to the class's public async methods.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Public Partial Class CustomerProxy
    Inherits TortenixBaseProxy
    Implements ICustomerProxy

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets up the API-key path; here UseUnauthorisedAPIService defaults to True, unlike the MVC
    ''' constructor below.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Used in MVC apps only.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        ' No APIKey is set here, and the unauthorised service defaults to False, the opposite of
        ' the key-taking constructor.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Checks the local table exists and will create if it doesn't.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim ReturnObj As New ServerObjectReplyContext(Of Boolean)
        ' True means the table was found at the expected version; the rebuild branch changes it to
        ' False.
        ReturnObj.ReplyObject = True

        Dim TableName As String = "tblCustomer"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using db As New DatabaseConnection
            ' Expected schema version; any other stored version causes a drop and recreate.
            Dim VersionNo As Integer = 2

            'Obtain Current Table Version
            Dim VersionQry As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, db.Connection)
            ' A failed version lookup is passed back as a Boolean reply holding False, before the
            ' table is touched.
            If VersionQry.Success = False Then
                Return VersionQry.AsServerObjectReplyContext(Of Boolean)(False)
            End If


            'Test to see if the table exists and if it is not the same version number then drop and recreate the table
            Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, db.Connection)
            ' Example: stored version 1 with the table present drops the table, runs the create
            ' scripts and returns False. Stored version 2 with the table present skips the branch
            ' and returns True. A missing table is built whatever the stored version.
            If TableExists.Success = False Then
                Return TableExists

            ElseIf VersionQry.ReplyObject <> VersionNo OrElse TableExists.ReplyObject = False Then

                'Delete Table If Exists
                If TableExists.ReplyObject = True Then
                    ' On a failed drop, its error context is copied and the method stops with
                    ' Success False and ReplyObject still True.
                    Dim DropTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", db.Connection)
                    If DropTable.Success = False Then
                        ReturnObj.Success = False
                        ReturnObj.ErrorContext = DropTable.ErrorContext
                        Return ReturnObj
                    End If
                End If

                'Get the new script and execute
                Dim Scripts As List(Of String) = CustomerModel.GetCreateSQLite(UseMasterDatabase)
                ' The create scripts from CustomerModel run in list order on the same connection.
                For Each Script In Scripts
                    LocalDatabase.ExecuteLocalSQL(Script, db.Connection)
                Next

                ' False tells the caller the table was freshly built rather than found current.
                ReturnObj.ReplyObject = False

            End If


        End Using

        Return ReturnObj
    End Function
    ''' <summary>
    ''' Given a reader it returns a customer model
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKCustomerModel
        ' Maps one row by column name, so the query must return every column read here, as the
        ' Select * from LookupSQL does.
        Dim rObj As New LKCustomerModel
        ' Guid.Parse throws a FormatException if the stored CustomerID text is not a GUID; APIKey0
        ' is read the same way.
        rObj.CustomerID = Guid.Parse(sdr("CustomerID"))
        rObj.CustomerNo = sdr("CustomerNo")
        rObj.CustomerKey = sdr("CustomerKey")
        rObj.DatabaseMinorVersion = sdr("DatabaseMinorVersion")
        rObj.SQLServer = sdr("SQLServer")
        rObj.DatabasePool = sdr("DatabasePool")
        rObj.DatabasePassword = sdr("DatabasePassword")
        rObj.CustomerPrefix = sdr("CustomerPrefix")
        rObj.CustomerSuffix = sdr("CustomerSuffix")
        rObj.AvailableTextMsgs = sdr("AvailableTextMsgs")
        rObj.CustomerNoTxt = sdr("CustomerNoTxt")
        rObj.MailDomain = sdr("MailDomain")
        rObj.Status = sdr("Status")
        rObj.PaymentProvider = sdr("PaymentProvider")
        rObj.PaymentProviderAPIUrl = sdr("PaymentProviderAPIUrl")
        rObj.PaymentProviderPortalUrl = sdr("PaymentProviderPortalUrl")
        rObj.PaymentProviderClientKey = sdr("PaymentProviderClientKey")
        rObj.PaymentProviderServiceKey = sdr("PaymentProviderServiceKey")
        rObj.PaymentProviderPassword = sdr("PaymentProviderPassword")
        rObj.PaymentProviderRef = sdr("PaymentProviderRef")
        rObj.APIKey0 = Guid.Parse(sdr("APIKey0"))
        ' APIKey1 and APIKey2 may hold database nulls, which ReadSQLiteNullable handles instead of
        ' Guid.Parse.
        rObj.APIKey1 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("APIKey1"), "Guid")
        rObj.APIKey2 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("APIKey2"), "Guid")
        rObj.Federated = sdr("Federated")
        rObj.CustomerType = sdr("CustomerType")
        rObj.CurrentUserLicences = sdr("CurrentUserLicences")
        rObj.CurrentSupportLicences = sdr("CurrentSupportLicences")
        rObj.PaymentFundCode = sdr("PaymentFundCode")
        rObj.PaymentBudgetCode = sdr("PaymentBudgetCode")
        rObj.PaymentVATCode = sdr("PaymentVATCode")
        rObj.PaymentProviderAPIClientKey = sdr("PaymentProviderAPIClientKey")
        rObj.PaymentProviderAPIPassword = sdr("PaymentProviderAPIPassword")
        ' CBool converts the stored value, so an integer column holding 0 or 1 becomes False or
        ' True.
        rObj.Archive = CBool(sdr("Archive"))

        Return rObj

    End Function
    ''' <summary>
    ''' Builds the table name the same way as ValidateLocalTable, so lookups read the table that
    ''' method maintains.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim TableName As String = "tblCustomer"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Return "Select * from " & TableName & ""

    End Function

    ''' <summary>
    ''' These explicit interface members are private and only forward their arguments, so calls
    ''' through ICustomerProxy return the same tasks as the public methods.
    ''' </summary>
    Private Function ICustomerProxy_CustomerLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKCustomerModel)) Implements ICustomerProxy.CustomerLookupAsync
        Return CustomerLookupAsync(Predicate)
    End Function

    ''' <summary>
    ''' The interface name GetCustomerByCustomerNoAsync maps to
    ''' GetCustomerModelListByCustomerNoAsync, so it returns a list reply rather than a single
    ''' model.
    ''' </summary>
    Private Function ICustomerProxy_GetCustomerByCustomerNoAsync(CustomerNo As Integer) As Task(Of ServerModelListReplyContext(Of CustomerModel)) Implements ICustomerProxy.GetCustomerByCustomerNoAsync
        Return GetCustomerModelListByCustomerNoAsync(CustomerNo)
    End Function

    Private Function ICustomerProxy_UpdateCustomerToSyncAsync(RecordInSync As Boolean, syncCustomerModel As CustomerModel) As Task(Of ServerReplyContext) Implements ICustomerProxy.UpdateCustomerToSyncAsync
        Return UpdateCustomerToSyncAsync(RecordInSync, syncCustomerModel)
    End Function


    ''' <summary>
    ''' Used to create a customer modellist from an contact Last Name, and contact ID.
    ''' </summary>
    Public Async Function GetCustomerModelListByLastNameContactIDAsync(LastName As String, ContactID As Guid) As Task(Of ServerModelListReplyContext(Of CustomerModel))
        ' A null LastName is sent as an empty value, and the text is percent-escaped, so "O Neil"
        ' becomes O%20Neil. The Guid is written in its default hyphenated form.
        ' ConfigureAwait(False) lets the continuation run without the caller's synchronization
        ' context.
        Dim Params As String = $"LastName={Uri.EscapeDataString(If(LastName, ""))}&ContactID={ContactID}"
        Return Await Me.GetModelListAsync(Of CustomerModel)("Customer/GetCustomerModelListByLastNameContactID", Params).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Used to create a customer modellist from a given post code
    ''' </summary>
    Public Async Function GetCustomerModelListByPostCodeAsync(PostCode As String) As Task(Of ServerModelListReplyContext(Of CustomerModel))
        ' Uses the same escaping as the last-name lookup: a null post code becomes an empty
        ' PostCode value, and spaces become %20.
        Dim Params As String = $"PostCode={Uri.EscapeDataString(If(PostCode, ""))}"
        Return Await Me.GetModelListAsync(Of CustomerModel)("Customer/GetCustomerModelListByPostCode", Params).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Used to create a customer modellist from a given ID.
    ''' </summary>
    Public Async Function GetCustomerModelListByZendevioContactIDAsync(ZendevioContactID As Guid) As Task(Of ServerModelListReplyContext(Of CustomerModel))
        ' The Guid needs no escaping, because its default ToString gives only hex digits and
        ' hyphens.
        Dim Params As String = $"ZendevioContactID={ZendevioContactID}"
        Return Await Me.GetModelListAsync(Of CustomerModel)("Customer/GetCustomerModelListByZendevioContactID", Params).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Used to create a customer modellist from an Town.
    ''' </summary>
    Public Async Function GetCustomerModelListByTownAsync(Town As String) As Task(Of ServerModelListReplyContext(Of CustomerModel))
        ' A null Town is sent as an empty value, and other text is percent-escaped before it is
        ' added to the query string.
        Dim Params As String = $"Town={Uri.EscapeDataString(If(Town, ""))}"
        Return Await Me.GetModelListAsync(Of CustomerModel)("Customer/GetCustomerModelListByTown", Params).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Used to create a customer modellist from an Email.
    ''' </summary>
    Public Async Function GetCustomerModelListByEmailAsync(Email As String) As Task(Of ServerModelListReplyContext(Of CustomerModel))
        ' Escaping turns the @ of an address into %40, so the Email value cannot break the query
        ' string.
        Dim Params As String = $"Email={Uri.EscapeDataString(If(Email, ""))}"
        Return Await Me.GetModelListAsync(Of CustomerModel)("Customer/GetCustomerModelListByEmail", Params).ConfigureAwait(False)
    End Function

End Class
