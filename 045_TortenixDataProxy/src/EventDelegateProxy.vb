' Keeps a local SQLite table of event delegate records at a fixed schema version, reads joined
' lookup rows from it, and passes two list requests on to a remote endpoint. ValidateLocalTable
' must create the table before LookupSQL's query can run against it. ReadLookup expects exactly
' the column names that LookupSQL selects, including those taken from the joined event, contact
' and invoice tables. LocalDatabase.ValidatedObjectList is shared state: once a table name has
' been checked and added, later calls skip the check while the name stays in that list.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Newtonsoft.Json
Imports Microsoft.Data.Sqlite

Partial Public Class EventDelegateProxy
    Inherits TortenixBaseProxy

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Only stores the key on the inherited APIKey member; the parameterless constructor leaves
    ''' that member at whatever the base class gives it.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Returns Success False with the failing step's ErrorContext if any database call fails.
    ''' Otherwise ReplyObject is True when nothing was rebuilt, either because the name was already
    ''' validated or because the stored version and the table both matched. It is False after the
    ''' table was created or dropped and recreated, so callers can tell the local table is now
    ''' empty.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim retval As New ServerObjectReplyContext(Of Boolean)
        ' True is the default "no rebuild" answer; only the rebuild branch below sets it to False.
        retval.ReplyObject = True

        Dim ObjectName As String = "tblEventDelegate"

        ' With UseMasterDatabase True the table, its indexes and its tblSyncTables row all use the
        ' name tblEventDelegateMaster, kept apart from tblEventDelegate.
        If UseMasterDatabase Then ObjectName &= "Master"
        ' A name is added to the list only at the end of a run with no failures, so a failed run
        ' is retried in full on the next call.
        If Not LocalDatabase.ValidatedObjectList.Contains(ObjectName) Then
            ' Target schema version, compared with the version stored for this table. Raise it
            ' whenever the CREATE TABLE or index set below changes, so existing local tables are
            ' dropped and rebuilt.
            Dim ToVersion As Integer = 26

            Dim VersionNo = LocalDatabase.GetLocalObjectVersionNo(ObjectName)

            If Not VersionNo.Success Then
                ' Carries the lookup failure into a Boolean reply whose ReplyObject is False.
                retval = VersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return retval
            End If

            Dim LocalTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(ObjectName)
            ' Returns the existence check's own reply, so its ReplyObject is whatever TableExists
            ' set, not the True default.
            If Not LocalTableExists.Success Then Return LocalTableExists

            ' Rebuild when either condition fails. For example, stored version 25 with the table
            ' present leads to drop and recreate; version 26 with no table leads to create and a
            ' version update.
            If Not (VersionNo.ReplyObject = ToVersion AndAlso LocalTableExists.ReplyObject) Then
                'We need to create or alter the local database table.
                'If upgrading it will be quicker / easier to drop the table? not too bothered about the contents of this table
                If LocalTableExists.ReplyObject = True Then

                    ' Dropping discards every local row; nothing is copied into the new table.
                    Dim tmp As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & ObjectName & "")
                    If Not tmp.Success Then
                        retval.Success = False
                        retval.ErrorContext = tmp.ErrorContext

                        Return retval
                    End If
                End If

                Dim sb As New System.Text.StringBuilder
                ' Brackets quote the identifiers. SQLite accepts type names such as nvarchar,
                ' money and boolean and gives each column a type affinity from the name. The Guid
                ' columns are stored as text and parsed back with Guid.Parse or ReadSQLiteNullable
                ' in ReadLookup.
                sb.AppendLine("CREATE TABLE " & ObjectName & "(")
                ' One row per delegate id. The primary key rejects a second row with the same
                ' EventDelegate value.
                sb.AppendLine("  [EventDelegate] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [EventID] [text]  Not NULL, ")
                sb.AppendLine("  [PupilID] [text]  Not NULL, ")
                sb.AppendLine("  [Debtor] [text]  Not NULL, ")
                sb.AppendLine("  [Booker] [text]  Not NULL, ")       'This is the responsibility
                sb.AppendLine("  [Status] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [StartDate] [datetime]  Not NULL, ")
                sb.AppendLine("  [FinishDate] [datetime]  NULL, ")
                sb.AppendLine("  [LeaveRequestDate] [datetime]  NULL, ")
                sb.AppendLine("  [LeaveRequestInfo] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [LeaveReasonInfo] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [LeaveReason] [text]  NULL, ")
                sb.AppendLine("  [ApplicationDateTime] [datetime]  Not NULL, ")
                sb.AppendLine("  [ApplicationRef] [nvarchar]  Not NULL, ")
                ' The quantity columns are created here but are not selected by LookupSQL or read
                ' by ReadLookup.
                sb.AppendLine("  [LeadDelegateQty] [int]  Not NULL, ")           'leaving this here in case required for transfer !!!????
                sb.AppendLine("  [DelegateQty] [int]  Not NULL, ")
                sb.AppendLine("  [DelegateType1Qty] [int]  Not NULL, ")
                sb.AppendLine("  [DelegateType2Qty] [int]  Not NULL, ")
                sb.AppendLine("  [DelegateType3Qty] [int]  Not NULL, ")
                sb.AppendLine("  [DelegateType4Qty] [int]  Not NULL, ")

                sb.AppendLine("  [DiscountCodeID] [text]  NULL, ")
                sb.AppendLine("  [Bursary1] [text]  NULL, ")
                sb.AppendLine("  [Bursary2] [text]  NULL, ")
                sb.AppendLine("  [VATCode] [text]  Not NULL, ")       'item in culuture of whether to use VAT code with <zero rate> or not.
                sb.AppendLine("  [VATRate] [real]  Not NULL, ")
                sb.AppendLine("  [DepositAmt] [money]  Not NULL, ")
                sb.AppendLine("  [DepositDiscountCodeAmt] [money]  Not NULL, ")
                sb.AppendLine("  [DepositBursary1Amt] [money]  Not NULL, ")
                sb.AppendLine("  [DepositBursary2Amt] [money]  Not NULL, ")
                sb.AppendLine("  [DepositGoodsValue] [money]  Not NULL, ")
                sb.AppendLine("  [DepositVATValue] [money]  Not NULL, ")
                sb.AppendLine("  [DepositInvoiceTransID] [text]  NULL, ")
                sb.AppendLine("  [Fee] [money]  Not NULL, ")
                sb.AppendLine("  [DiscountCodeAmt] [money]  Not NULL, ")
                sb.AppendLine("  [Bursary1Amt] [money]  Not NULL, ")
                sb.AppendLine("  [Bursary2Amt] [money]  Not NULL, ")
                sb.AppendLine("  [GoodsValue] [money]  Not NULL, ")
                sb.AppendLine("  [VATValue] [money]  Not NULL, ")
                sb.AppendLine("  [InvoiceTransID] [text]  NULL, ")
                sb.AppendLine("  [InterestSource] [text]  NULL, ")
                sb.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
                sb.AppendLine("  [AdditionalInformationXML] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [OfferDate] [datetime]  NULL, ")
                sb.AppendLine("  [InviteDate] [datetime]  NULL, ")

                ' Experience and Reason are NOT NULL but are not part of the lookup query.
                sb.AppendLine("  [Experience] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [Reason] [nvarchar]  Not NULL, ")

                sb.AppendLine("  [ChangeRequestDate] [datetime]  NULL, ")
                sb.AppendLine("  [ChangeRequestInfo] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
                ' RecordDeleted and the two sync timestamps are also outside the lookup. LookupSQL
                ' does not filter on RecordDeleted.
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                ' The table must exist before any CREATE INDEX can run, so a failure here returns
                ' before the index steps.
                Dim CreateResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateResult.Success Then
                    retval.Success = False
                    retval.ErrorContext = CreateResult.ErrorContext
                    Return retval
                End If

                sb = New System.Text.StringBuilder
                ' Each index name is prefixed with ObjectName because SQLite index names must be
                ' unique within a database. The master and non-master tables can then both hold,
                ' for example, a _VATCode index.
                sb.AppendLine("CREATE INDEX " & ObjectName & "_VATCode On " & ObjectName & " (VATCode)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateResult.Success Then
                    retval.Success = False
                    retval.ErrorContext = CreateResult.ErrorContext
                    Return retval
                End If

                sb = New System.Text.StringBuilder
                sb.AppendLine("CREATE INDEX " & ObjectName & "_AdditionalInformationForm On " & ObjectName & " (AdditionalInformationForm)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateResult.Success Then
                    retval.Success = False
                    retval.ErrorContext = CreateResult.ErrorContext
                    Return retval
                End If

                sb = New System.Text.StringBuilder
                ' PupilID is the join key to tblContact in LookupSQL.
                sb.AppendLine("CREATE INDEX " & ObjectName & "_PupilID On " & ObjectName & " (PupilID)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateResult.Success Then
                    retval.Success = False
                    retval.ErrorContext = CreateResult.ErrorContext
                    Return retval
                End If

                sb = New System.Text.StringBuilder
                ' EventID is the join key to tblEvent in LookupSQL.
                sb.AppendLine("CREATE INDEX " & ObjectName & "_EventID On " & ObjectName & " (EventID)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateResult.Success Then
                    retval.Success = False
                    retval.ErrorContext = CreateResult.ErrorContext
                    Return retval
                End If

                sb = New System.Text.StringBuilder
                sb.AppendLine("CREATE INDEX " & ObjectName & "_Booker On " & ObjectName & " (Booker)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateResult.Success Then
                    retval.Success = False
                    retval.ErrorContext = CreateResult.ErrorContext
                    Return retval
                End If

                sb = New System.Text.StringBuilder
                ' InvoiceTransID and, in the next step, DepositInvoiceTransID are the left-join
                ' keys to tblDLInvoice in LookupSQL.
                sb.AppendLine("CREATE INDEX " & ObjectName & "_InvoiceTransID On " & ObjectName & " (InvoiceTransID)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateResult.Success Then
                    retval.Success = False
                    retval.ErrorContext = CreateResult.ErrorContext
                    Return retval
                End If

                sb = New System.Text.StringBuilder
                sb.AppendLine("CREATE INDEX " & ObjectName & "_DepositInvoiceTransID On " & ObjectName & " (DepositInvoiceTransID)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateResult.Success Then
                    retval.Success = False
                    retval.ErrorContext = CreateResult.ErrorContext
                    Return retval
                End If

                sb = New System.Text.StringBuilder
                sb.AppendLine("CREATE INDEX " & ObjectName & "_Debtor On " & ObjectName & " (Debtor)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateResult.Success Then
                    retval.Success = False
                    retval.ErrorContext = CreateResult.ErrorContext
                    Return retval
                End If

                sb = New System.Text.StringBuilder
                sb.AppendLine("CREATE INDEX " & ObjectName & "_InterestSource On " & ObjectName & " (InterestSource)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateResult.Success Then
                    retval.Success = False
                    retval.ErrorContext = CreateResult.ErrorContext
                    Return retval
                End If

                sb = New System.Text.StringBuilder
                sb.AppendLine("CREATE INDEX " & ObjectName & "_Bursary1 On " & ObjectName & " (Bursary1)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateResult.Success Then
                    retval.Success = False
                    retval.ErrorContext = CreateResult.ErrorContext
                    Return retval
                End If

                sb = New System.Text.StringBuilder
                sb.AppendLine("CREATE INDEX " & ObjectName & "_Bursary2 On " & ObjectName & " (Bursary2)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateResult.Success Then
                    retval.Success = False
                    retval.ErrorContext = CreateResult.ErrorContext
                    Return retval
                End If

                sb = New System.Text.StringBuilder
                sb.AppendLine("CREATE INDEX " & ObjectName & "_DiscountCodeID On " & ObjectName & " (DiscountCodeID)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateResult.Success Then
                    retval.Success = False
                    retval.ErrorContext = CreateResult.ErrorContext
                    Return retval
                End If

                sb = New System.Text.StringBuilder
                ' The version row is written only after every index step has succeeded. If an
                ' index step fails, the stored version stays as it was.
                sb.AppendLine("CREATE INDEX " & ObjectName & "_LeaveReason On " & ObjectName & " (LeaveReason)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateResult.Success Then
                    retval.Success = False
                    retval.ErrorContext = CreateResult.ErrorContext
                    Return retval
                End If

                ' -1 is handled as "no row yet in tblSyncTables", so a row is inserted. Any other
                ' value updates the existing row. The insert supplies the table name and version
                ' by position.
                If VersionNo.ReplyObject = -1 Then
                    CreateResult = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & ObjectName & "'," & ToVersion & ")")
                    If Not CreateResult.Success Then
                        retval.Success = False
                        retval.ErrorContext = CreateResult.ErrorContext
                        Return retval
                    End If
                Else
                    CreateResult = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & ToVersion & " where TableName = '" & ObjectName & "'")
                    If Not CreateResult.Success Then
                        retval.Success = False
                        retval.ErrorContext = CreateResult.ErrorContext
                        Return retval
                    End If
                End If

                ' Marks that a rebuild happened, so the table now holds no rows.
                retval.ReplyObject = False
            End If
            LocalDatabase.ValidatedObjectList.Add(ObjectName & "")
        End If

        Return retval
    End Function

    ''' <summary>
    ''' Builds one model from the current row of a reader that ran LookupSQL's query; the reader
    ''' must already be positioned on a row. NOT NULL Guid columns go through Guid.Parse, which
    ''' throws on text that is not a Guid. Columns that can be NULL go through
    ''' ProxyHelper.ReadSQLiteNullable with the target type name. Other values are assigned from the
    ''' raw reader value, relying on Visual Basic's implicit conversion to each property's type.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKEventDelegateModel

        Dim pRH As New LKEventDelegateModel()
        pRH.EventDelegate = Guid.Parse(sdr("EventDelegate"))
        pRH.EventID = Guid.Parse(sdr("EventID"))
        pRH.PupilID = Guid.Parse(sdr("PupilID"))
        pRH.Debtor = Guid.Parse(sdr("Debtor"))
        pRH.Booker = Guid.Parse(sdr("Booker"))
        pRH.Status = sdr("Status")
        pRH.StartDate = sdr("StartDate")
        pRH.FinishDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("FinishDate"), "DateTime")
        pRH.LeaveRequestDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("LeaveRequestDate"), "DateTime")
        pRH.LeaveRequestInfo = sdr("LeaveRequestInfo")
        pRH.LeaveReasonInfo = sdr("LeaveReasonInfo")
        pRH.LeaveReason = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("LeaveReason"), "Guid")
        pRH.ApplicationDateTime = sdr("ApplicationDateTime")
        pRH.ApplicationRef = sdr("ApplicationRef")
        pRH.DiscountCodeID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("DiscountCodeID"), "Guid")
        pRH.Bursary1 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Bursary1"), "Guid")
        pRH.Bursary2 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Bursary2"), "Guid")

        ' VATCode is NOT NULL in the table, so it is parsed directly rather than through the
        ' nullable helper.
        pRH.VATCode = Guid.Parse(sdr("VATCode"))
        pRH.VATRate = sdr("VATRate")
        pRH.DepositAmt = sdr("DepositAmt")
        pRH.DepositDiscountCodeAmt = sdr("DepositDiscountCodeAmt")
        pRH.DepositBursary1Amt = sdr("DepositBursary1Amt")
        pRH.DepositBursary2Amt = sdr("DepositBursary2Amt")
        pRH.DepositGoodsValue = sdr("DepositGoodsValue")
        pRH.DepositVATValue = sdr("DepositVATValue")
        pRH.DepositInvoiceTransID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("DepositInvoiceTransID"), "Guid")

        pRH.Fee = sdr("Fee")
        pRH.DiscountCodeAmt = sdr("DiscountCodeAmt")
        pRH.Bursary1Amt = sdr("Bursary1Amt")
        pRH.Bursary2Amt = sdr("Bursary2Amt")
        pRH.GoodsValue = sdr("GoodsValue")
        pRH.VATValue = sdr("VATValue")

        pRH.InvoiceTransID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("InvoiceTransID"), "Guid")
        pRH.InterestSource = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("InterestSource"), "Guid")
        pRH.AdditionalInformationForm = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid")
        pRH.OfferDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("OfferDate"), "DateTime")
        pRH.InviteDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("InviteDate"), "DateTime")
        pRH.ChangeRequestDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("ChangeRequestDate"), "DateTime")
        pRH.ChangeRequestInfo = sdr("ChangeRequestInfo")

        ' From here on the columns come from the joined tblEvent and tblContact, aliased as PC,
        ' not from tblEventDelegate. A reader from a query without these joins fails at these
        ' lines.
        pRH.EventDsc = sdr("EventDsc")
        pRH.ServiceType = Guid.Parse(sdr("ServiceType"))
        pRH.FirstName = sdr("FirstName")
        pRH.LastName = sdr("LastName")
        pRH.BlockAllCommunication = sdr("BlockAllCommunication")
        ' The query sums the deposit and main invoice values with ifnull, so these columns are not
        ' NULL for a row from LookupSQL. For example, a deposit invoice of 50 and no main invoice
        ' gives 50 + 0 = 50.
        pRH.TransValue = ProxyHelper.ReadSQLiteNullable(Of Decimal)(sdr("TransValue"), "Decimal")
        pRH.PaidValue = ProxyHelper.ReadSQLiteNullable(Of Decimal)(sdr("PaidValue"), "Decimal")
        Return pRH

    End Function

    ''' <summary>
    ''' The SELECT is written against tblEventDelegate and is passed with the flag to the inherited
    ''' TransformLookupSQL. The inner joins leave out delegates whose event or pupil contact row is
    ''' missing locally. The left joins keep delegates that have no deposit or main invoice.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String

        Return TransformLookupSQL(
"Select	tblEventDelegate.EventDelegate,
tblEventDelegate.EventID,
tblEventDelegate.PupilID,
tblEventDelegate.Debtor,
tblEventDelegate.Booker,
tblEventDelegate.Status,
tblEventDelegate.StartDate,
tblEventDelegate.FinishDate,
tblEventDelegate.LeaveRequestDate,
tblEventDelegate.LeaveRequestInfo,
tblEventDelegate.LeaveReasonInfo,
tblEventDelegate.LeaveReason,
tblEventDelegate.ApplicationDateTime,
tblEventDelegate.ApplicationRef,
tblEventDelegate.DiscountCodeID,
tblEventDelegate.Bursary1,
tblEventDelegate.Bursary2,
tblEventDelegate.VATCode,
tblEventDelegate.VATRate,
tblEventDelegate.DepositAmt,
tblEventDelegate.DepositDiscountCodeAmt,
tblEventDelegate.DepositBursary1Amt,
tblEventDelegate.DepositBursary2Amt,
tblEventDelegate.DepositGoodsValue,
tblEventDelegate.DepositVATValue,
tblEventDelegate.DepositInvoiceTransID,
tblEventDelegate.Fee,
tblEventDelegate.DiscountCodeAmt,
tblEventDelegate.Bursary1Amt,
tblEventDelegate.Bursary2Amt,
tblEventDelegate.GoodsValue,
tblEventDelegate.VATValue,
tblEventDelegate.InvoiceTransID,
tblEventDelegate.InterestSource,
tblEventDelegate.AdditionalInformationForm,
tblEventDelegate.OfferDate,
tblEventDelegate.InviteDate,
tblEventDelegate.ChangeRequestDate,
tblEventDelegate.ChangeRequestInfo,
tblEvent.EventDsc,
tblEvent.ServiceType,
PC.FirstName,
PC.LastName,
PC.BlockAllCommunication,
ifnull(D.TransValue,0) + ifnull(I.TransValue,0) as TransValue,
ifnull(D.PaidValue,0) + ifnull(I.PaidValue,0) as PaidValue
From tblEventDelegate
inner join tblEvent on tblEvent.EventID=tblEventDelegate.EventID
inner join tblContact PC on PC.ContactID=tblEventDelegate.PupilID
left join tblDLInvoice I on I.TransID=tblEventDelegate.InvoiceTransID
left join tblDLInvoice D on D.TransID=tblEventDelegate.DepositInvoiceTransID", UseMasterDatabase)

    End Function

    ''' <summary>
    ''' Puts both Guids into the query string in their default hyphenated text form and asks the
    ''' inherited GetListAsync for the list at the EventDelegate/SelectByContactAsync path.
    ''' ConfigureAwait(False) lets the continuation run without the caller's synchronization
    ''' context.
    ''' </summary>
    Public Async Function SelectByContactAsync(SignedInContactID As Guid, Debtor As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegate_SelectByContactModel))
        Dim Params As String = String.Format("SignedInContactID={0}&Debtor={1}", SignedInContactID, Debtor)
        Return Await GetListAsync(Of EventDelegate_SelectByContactModel)("EventDelegate/SelectByContactAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Offset and Take are passed through unchanged as paging values, and the Boolean is formatted
    ''' as True or False. The request and reply go through the same inherited GetListAsync as
    ''' SelectByContactAsync.
    ''' </summary>
    Public Async Function GetEventDelegateListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateListAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

End Class
