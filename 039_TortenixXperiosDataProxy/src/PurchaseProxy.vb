' Keeps a local SQLite purchase table in step with an expected schema version, reads purchase
' lookup rows from a joined query, and fetches purchase lists from the remote service filtered by
' a term invoice line. UseMasterDatabase is set by the constructors and picks the "Master" table
' variant in ValidateLocalTable and in the create and lookup SQL, so it must be set before those
' calls. ReadLookup reads columns by the names and aliases that LookupSQL selects, so the two must
' change together.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class PurchaseProxy
    Inherits TortenixBaseProxy


#Region "Constructors"
    ''' <summary>
    ''' Sets nothing itself, so the API key and both flags keep whatever the base proxy gives them.
    ''' </summary>
    Public Sub New()

    End Sub


    ''' <summary>
    ''' Unlike the other flag-taking constructor, this one defaults UseUnauthorisedAPIService to
    ''' True.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey

    End Sub

    ''' <summary>
    ''' Sets no API key, and UseUnauthorisedAPIService defaults to False here.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "LocalDatabaseFunctions"

    ''' <summary>
    ''' ReplyObject stays True when the table already exists at the expected version, and becomes
    ''' False when the table had to be created or rebuilt. Any failed step returns Success False
    ''' with that step's ErrorContext.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim SUR As New ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True
        }
        Dim LocalTableName As String = "tblPurchase"
        ' With the master flag set, the name becomes "tblPurchaseMaster".
        If UseMasterDatabase Then LocalTableName &= "Master"
        Using DB As New DatabaseConnection
            ' A stored version other than this one triggers a rebuild. For example, a stored 2
            ' with an existing table drops it and recreates it.
            Dim CurrentVersionNo As Integer = 3
            Dim ObjectVersionNoSR As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalTableName, DB.Connection)
            If Not ObjectVersionNoSR.Success Then
                ' Turns the failed Integer reply into a Boolean reply, carrying its error, with
                ' ReplyObject False.
                SUR = ObjectVersionNoSR.AsServerObjectReplyContext(False)
                Return SUR
            End If
            Dim TableExisitsSR As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LocalTableName, DB.Connection)
            ' A failed existence check goes back to the caller unchanged.
            If Not TableExisitsSR.Success Then Return TableExisitsSR

            ' Rebuilds when either the version differs or the table is missing. Version 3 with an
            ' existing table skips the block, so the reply stays True.
            If (ObjectVersionNoSR.ReplyObject <> CurrentVersionNo) OrElse (Not TableExisitsSR.ReplyObject) Then
                If TableExisitsSR.ReplyObject Then
                    ' Dropping discards every row already held in the local table.
                    Dim DropSR As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "", DB.Connection)
                    If Not DropSR.Success Then
                        SUR.Success = False
                        SUR.ErrorContext = DropSR.ErrorContext
                        Return SUR
                    End If
                End If
                ' Statements run in list order and stop at the first failure, so an error can
                ' leave only part of the schema created.
                Dim CreateSQL As List(Of String) = PurchaseModel.GetCreateSQLite(UseMasterDatabase)
                For Each SQL In CreateSQL
                    Dim CreateSR As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQL, DB.Connection)
                    If Not CreateSR.Success Then
                        SUR.Success = False
                        SUR.ErrorContext = CreateSR.ErrorContext
                        Return SUR
                    End If
                Next
                ' Tells the caller the table is newly created rather than carried over.
                SUR.ReplyObject = False
            End If
        End Using
        Return SUR
    End Function

    ''' <summary>
    ''' Guid.Parse is used only for columns read as required, so a null in PurchaseID, ServiceType,
    ''' ResourceGroup or VATCode throws here. Columns that may be null go through
    ''' ReadSQLiteNullable. FirstName, LastName, BlockAllCommunication and ResourceGroupDsc come
    ''' from left joins in LookupSQL, so they are null when no pupil or resource group matches.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKPurchaseModel
        Return New LKPurchaseModel With {
            .PurchaseID = Guid.Parse(sdr("PurchaseID")),
            .ApplicationDateTime =   sdr("ApplicationDateTime"),
            .OfferDate =  CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("OfferDate"), "DateTime"),
            .FinishDate =  CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("FinishDate"), "DateTime"),
            .StartDate =  CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("StartDate"), "DateTime"),
            .ServiceType = Guid.Parse(sdr("ServiceType")),
            .Notes =   sdr("Notes"),
            .AdditionalInformationForm =  CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid"),
            .AdditionalInformationXML =   sdr("AdditionalInformationXML"),
            .ResourceGroup = Guid.Parse(sdr("ResourceGroup")),
            .ResourceType =  CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ResourceType"), "Guid"),
            .Quantity =   sdr("Quantity"),
            .Booker =  CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Booker"), "Guid"),
            .Debtor =  CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Debtor"), "Guid"),
            .ActivityRate =  CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityRate"), "Guid"),
            .DiscountDsc =   sdr("DiscountDsc"),
            .Discount =   sdr("Discount"),
            .Narrative =   sdr("Narrative"),
            .Status =   sdr("Status"),
            .Tags =   sdr("Tags"),
            .PupilID =  CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("PupilID"), "Guid"),
            .AcademicYear =  CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AcademicYear"), "Guid"),
            .Term1InvoiceLineID =  CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term1InvoiceLineID"), "Guid"),
            .Term2InvoiceLineID =  CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term2InvoiceLineID"), "Guid"),
            .Term3InvoiceLineID =  CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term3InvoiceLineID"), "Guid"),
            .Term4InvoiceLineID =  CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term4InvoiceLineID"), "Guid"),
            .Term5InvoiceLineID =  CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term5InvoiceLineID"), "Guid"),
            .Term6InvoiceLineID =  CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term6InvoiceLineID"), "Guid"),
            .DeliveryOffered =   sdr("DeliveryOffered"),
            .DeliveryRequired =   sdr("DeliveryRequired"),
            .VATCode = Guid.Parse(sdr("VATCode")),
            .FirstName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("FirstName"), "String"),
            .LastName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("LastName"), "String"),
            .BlockAllCommunication =  CoreFunctions.ReadSQLiteNullable(Of Boolean)(sdr("BlockAllCommunication"), "Boolean"),
            .Individual =   sdr("Individual"),
            .DebtorFirstName =   sdr("DebtorFirstName"),
            .DebtorLastName =   sdr("DebtorLastName"),
            .DebtorContactName =   sdr("DebtorContactName"),
            .DebtorBlockAllCommunication =   sdr("DebtorBlockAllCommunication"),
            .ResourceGroupDsc=CoreFunctions.ReadSQLiteNullable(Of String)(sdr("ResourceGroupDsc"), "String"),
            .ServiceTypeDsc=   sdr("ServiceTypeDsc"),
            .ServiceTypeCategory =   sdr("ServiceTypeCategory")
        }
    End Function
	
    ''' <summary>
    ''' The inner joins drop any purchase whose Debtor has no contact row or whose ServiceType has
    ''' no service type row. The left joins keep purchases with no resource group or pupil and fill
    ''' those columns with nulls. The debtor columns are aliased with a Debtor prefix so they do not
    ''' clash with the pupil contact's FirstName, LastName and BlockAllCommunication. The finished
    ''' query also passes through TransformLookupSQL along with the master flag.
    ''' </summary>
    Public Function LookupSQL() As String
        Return TransformLookupSQL("select  tblPurchase.PurchaseID,
			tblPurchase.ApplicationDateTime,
			tblPurchase.OfferDate,
			tblPurchase.FinishDate,
			tblPurchase.StartDate,
			tblPurchase.ServiceType,
			tblPurchase.Notes,
			tblPurchase.AdditionalInformationForm,
			tblPurchase.AdditionalInformationXML,
			tblPurchase.ResourceGroup,
			tblPurchase.ResourceType,
			tblPurchase.Quantity,
			tblPurchase.Booker,
			tblPurchase.Debtor,
			tblPurchase.ActivityRate,
			tblPurchase.DiscountDsc,
			tblPurchase.Discount,
			tblPurchase.Narrative,
			tblPurchase.Status,
			tblPurchase.Tags,
			tblPurchase.PupilID,
			tblPurchase.AcademicYear,
			tblPurchase.Term1InvoiceLineID,
			tblPurchase.Term2InvoiceLineID,
			tblPurchase.Term3InvoiceLineID,
			tblPurchase.Term4InvoiceLineID,
			tblPurchase.Term5InvoiceLineID,
			tblPurchase.Term6InvoiceLineID,
			tblPurchase.DeliveryOffered,
			tblPurchase.DeliveryRequired,
			tblPurchase.VATCode,
			PC.FirstName,
			PC.LastName,
			PC.BlockAllCommunication,
			D.Individual,
			D.FirstName as DebtorFirstName,
			D.LastName as DebtorLastName,
			D.ContactName as DebtorContactName,
			D.BlockAllCommunication as DebtorBlockAllCommunication,
			tblResourceGroup.ResourceGroupDsc,
			tblServiceType.ServiceTypeDsc,
			tblServiceType.ServiceTypeCategory
			from tblPurchase
			left join tblResourceGroup on tblResourceGroup.ResourceGroup=tblPurchase.ResourceGroup
			inner join tblContact D on D.ContactID=tblPurchase.Debtor
			inner join tblServiceType on tblServiceType.ServiceType=tblPurchase.ServiceType
			left join tblContact PC on PC.ContactID=tblPurchase.PupilID
		", UseMasterDatabase)
    End Function


#End Region

#Region "Store Proc Access"

    Public Async Function GetPurchaseModelListByTerm2InvoiceLineIDAsync(Term2InvoiceLineID As System.Guid) As Task(Of ServerModelListReplyContext(Of PurchaseModel))
        ' The Guid is written in its default hyphenated form with no quotes, giving text like
        ' "Term2InvoiceLineID=" followed by the 36-character Guid.
        Dim Filter As String = String.Format("Term2InvoiceLineID={0}", Term2InvoiceLineID)
        ' ConfigureAwait(False) lets the rest of the method continue without returning to the
        ' caller's synchronisation context.
        Return Await GetModelListAsync(Of PurchaseModel)("Purchase/GetPurchaseModelListByTerm2InvoiceLineID", Filter).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Matches the Term2 lookup, changing only the filter column and the route name.
    ''' </summary>
    Public Async Function GetPurchaseModelListByTerm3InvoiceLineIDAsync(Term3InvoiceLineID As System.Guid) As Task(Of ServerModelListReplyContext(Of PurchaseModel))
        Dim Filter As String = String.Format("Term3InvoiceLineID={0}", Term3InvoiceLineID)
        Return Await GetModelListAsync(Of PurchaseModel)("Purchase/GetPurchaseModelListByTerm3InvoiceLineID", Filter).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Matches the Term2 lookup, changing only the filter column and the route name. There is no
    ''' such method for Term1, Term5 or Term6.
    ''' </summary>
    Public Async Function GetPurchaseModelListByTerm4InvoiceLineIDAsync(Term4InvoiceLineID As System.Guid) As Task(Of ServerModelListReplyContext(Of PurchaseModel))
        Dim Filter As String = String.Format("Term4InvoiceLineID={0}", Term4InvoiceLineID)
        Return Await GetModelListAsync(Of PurchaseModel)("Purchase/GetPurchaseModelListByTerm4InvoiceLineID", Filter).ConfigureAwait(False)
    End Function


#End Region

End Class
