' Part of the data server stand-in (DataServer.vb), which stands in for the program's REST data
' server: the report queries that 039's SQLManagerProxy posts a 038 SQLCommandModel to, as 013's
' TortenixReport reads a report's data (SQLManager/ExecuteSelectQuery) and as the proxy asks for a
' query's columns first (SQLManager/ExecuteSelectSchemaInfo). Each BIQuery_* that a report of 013's
' menu names is a select over this database's tables, its values (ToDate, FromDate ...) bound as
' parameters from the command's SQLParameterModels; its rows carry the columns of the query's 038
' row model (BIQuery_<Name>Model), each of the model's type, those the select does not fill empty.
' The ledger adds up as 038 DebtorModel's vw_Debtor_Ledger adds it up: invoices, authorised
' adjustments (a credit holds negative values), authorised refund lines and journals, less authorised
' receipts. Any other command is a stored query's own select (ExtractDataViewModel's RunQuery posts
' its QuerySQL to SQLManager/ExecuteSelectSchemaInfo, then SQLManager/ExecuteSelectAsJson), run as it
' stands, its values bound as parameters likewise: a select and nothing else is run, anything else is
' refused; a select the database cannot run is answered with SQLite's error.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Models

Partial Public Class DataServer

    Private Class ReportQuery
        ' The models whose tables the select reads (made here when this database has none yet).
        Public Tables As String()
        Public Sql As String
    End Class

    Private Const LedgerRows As String = "with Ledger(Debtor, InvoiceTransID, TransDate, TransValue) as (
        select Debtor, TransID, TransDate, TransValue from tblDLInvoice where RecordDeleted = 0
        union all select Debtor, InvoiceTransID, TransDate, GoodsValue + VATValue from tblDLAdjustment where RecordDeleted = 0 and Status = 'A'
        union all select Debtor, InvoiceTransID, TransDate, -TransValue from tblDLReceipt where RecordDeleted = 0 and Status = 'A'
        union all select r.Debtor, r.InvoiceTransID, r.TransDate, l.TransValue from tblDLRefund r join tblDLRefundLine l on l.TransID = r.TransID and l.RecordDeleted = 0 where r.RecordDeleted = 0 and r.Status = 'A'
        union all select Debtor, InvoiceTransID, TransDate, TransValue from tblDLJournal where RecordDeleted = 0) "
    Private Shared ReadOnly LedgerTables As String() = {"DLInvoice", "DLAdjustment", "DLReceipt", "DLRefund", "DLRefundLine", "DLJournal", "Contact", "Debtor"}
    ' The debtor's name as the ledger shows it: an individual's last name, else the contact's name.
    Private Const LedgerName As String = "iif(c.Individual = 1, c.LastName, c.ContactName)"
    Private Const DebtorName As String = LedgerName & " ContactName, c.FirstName"
    Private Const InvoiceStatusDsc As String = "case i.Status when 'D' then 'Disputed' when 'N' then 'Normal' when 'P' then 'Pending' when 'R' then 'Review' end InvoiceStatusDsc"
    ' An invoice's outstanding value up to ToDate: its own value and the ledger rows allocated to it;
    ' PaidValue is what those rows took off it. ScheduledPaymentValue: its schedule's pending lines.
    Private Const Outstanding As String = LedgerRows & ", Invoice as (
        select i.TransID, i.TransNo, i.TransDate, i.TransValue, i.InvoiceHeading, i.Debtor, i.Status, round(i.TransValue - sum(g.TransValue), 2) PaidValue, round(sum(g.TransValue), 2) OutstandingValue,
            (select ifnull(sum(Amount), 0) from tblPaymentScheduleLine s where s.PaymentSchedule = i.PaymentSchedule and s.Status = 'P' and s.RecordDeleted = 0) ScheduledPaymentValue
        from tblDLInvoice i join Ledger g on g.InvoiceTransID = i.TransID and g.TransDate < @ToDate
        where i.RecordDeleted = 0 and i.TransDate < @ToDate group by i.TransID)
        select i.TransID, i.TransNo, i.TransDate, i.TransValue, i.PaidValue, i.InvoiceHeading, i.Debtor, " & DebtorName & ", i.ScheduledPaymentValue, " & InvoiceStatusDsc
    Private Const OutstandingWhere As String = " where i.OutstandingValue <> 0 and (@IncludeScheduledPaymentDebt = 1 or i.ScheduledPaymentValue < i.OutstandingValue)"
    ' A card schedule's line with its card and card holder (the schedule's debtor), of an active schedule.
    Private Const CardHolder As String = "l.Amount, p.CardTransRef, p.CustomerRef, c.Title, " & LedgerName & " LastName, c.FirstName, c.AddressLine1, c.AddressLine2, c.Town, c.County, c.PostCode, c.LandLine1,
        p.CardType, p.Last4Digits, l.Attempts, l.DueDate, p.Expires, l.ScheduleDate from tblPaymentScheduleLine l join tblPaymentSchedule p on p.PaymentSchedule = l.PaymentSchedule and p.RecordDeleted = 0
        join tblContact c on c.ContactID = p.Debtor"
    Private Const CardHolderWhere As String = " where l.RecordDeleted = 0 and p.Status = 'A' and p.CardAttached = 1"

    Private Shared ReadOnly ReportQueries As New Dictionary(Of String, ReportQuery)(StringComparer.OrdinalIgnoreCase) From {
        {"BIQuery_DebtorBalances", New ReportQuery With {.Tables = LedgerTables, .Sql = LedgerRows & "
            select d.Debtor, d.AccountNo, d.DebtorStatus, case d.DebtorStatus when 'C' then 'Closed' when 'H' then 'Held' when 'N' then 'Normal' end DebtorStatusDsc,
                " & DebtorName & ", c.AddressLine1, c.AddressLine2, c.Town, c.County, c.PostCode, c.LandLine1, c.Mobile1, c.Email, b.Balance
            from (select Debtor, round(sum(TransValue), 2) Balance from Ledger where TransDate < @ToDate group by Debtor) b
            join tblDebtor d on d.Debtor = b.Debtor and d.RecordDeleted = 0 join tblContact c on c.ContactID = d.Debtor
            where b.Balance <> 0 order by ContactName, c.FirstName"}},
        {"BIQuery_DLInvoiceOutstanding", New ReportQuery With {.Tables = LedgerTables.Concat({"PaymentScheduleLine"}).ToArray, .Sql = Outstanding & "
            from Invoice i join tblContact c on c.ContactID = i.Debtor" & OutstandingWhere & " order by ContactName, c.FirstName, i.TransNo"}},
        {"BIQuery_DLInvoiceOutstandingDetailed", New ReportQuery With {.Tables = LedgerTables.Concat({"PaymentScheduleLine", "DLInvoiceLine", "LedgerCode", "ServiceType", "Department"}).ToArray, .Sql = Outstanding & ",
                n.GoodsValue + n.VATValue LineValue, round(i.PaidValue * (n.GoodsValue + n.VATValue) / i.TransValue, 2) LinePaidValue, n.Narrative, s.ServiceTypeDsc, k.LedgerCodeDsc, k.LedgerCodeRef, t.DepartmentDsc
            from Invoice i join tblContact c on c.ContactID = i.Debtor join tblDLInvoiceLine n on n.TransID = i.TransID and n.RecordDeleted = 0
            left join tblServiceType s on s.ServiceType = n.ServiceType left join tblLedgerCode k on k.LedgerCode = n.LedgerCode left join tblDepartment t on t.Department = s.Department" &
            OutstandingWhere & " order by ContactName, c.FirstName, i.TransNo, n.TransLineNo"}},
        {"BIQuery_DLInvoiceRegister", New ReportQuery With {.Tables = LedgerTables.Concat({"DLInvoiceLine", "Subsidy", "Bursary", "Remission", "DiscountCode", "LedgerCode", "ServiceType", "AcademicYear"}).ToArray, .Sql = "
            select r.*, " & DebtorName & ", s.SubsidyDsc, b1.BursaryDsc Bursary1Dsc, b2.BursaryDsc Bursary2Dsc, m.RemissionDsc, dc.DiscountCodeValue DiscountCodeDsc,
                r.GoodsValue + r.VATValue TransValue, k.LedgerCodeDsc, k.LedgerCodeRef, t.ServiceTypeDsc, t.ServiceTypeCategory, p.FirstName PupilFirstName, p.LastName PupilLastName, y.AcademicYearNo
            from (select i.TransID, i.TransNo, 110 TransType, n.TransLineNo, i.TransDate, i.Debtor, i.AcademicYear, n.Narrative, n.Cost, n.Subsidy, n.SubsidyAmt, n.Bursary1, n.Bursary1Amt, n.Bursary2, n.Bursary2Amt,
                    n.Remission, n.DiscountCodeID, n.DiscountCodeAmt, n.DiscountDsc, n.Discount, n.SiblingDiscount SiblingDiscountValue, n.GoodsValue, n.VATValue, n.LedgerCode, n.ServiceType, n.PupilID
                from tblDLInvoice i join tblDLInvoiceLine n on n.TransID = i.TransID and n.RecordDeleted = 0 where i.RecordDeleted = 0
                union all select TransID, TransNo, TransType, 1, TransDate, Debtor, AcademicYear, Narrative, Cost, Subsidy, SubsidyAmt, Bursary1, Bursary1Amt, Bursary2, Bursary2Amt,
                    Remission, DiscountCodeID, DiscountCodeAmt, DiscountDsc, Discount, SiblingDiscount, GoodsValue, VATValue, LedgerCode, ServiceType, PupilID
                from tblDLAdjustment where RecordDeleted = 0 and Status = 'A') r
            join tblContact c on c.ContactID = r.Debtor left join tblSubsidy s on s.Subsidy = r.Subsidy left join tblBursary b1 on b1.Bursary = r.Bursary1
            left join tblBursary b2 on b2.Bursary = r.Bursary2 left join tblRemission m on m.Remission = r.Remission left join tblDiscountCode dc on dc.DiscountCodeID = r.DiscountCodeID
            left join tblLedgerCode k on k.LedgerCode = r.LedgerCode left join tblServiceType t on t.ServiceType = r.ServiceType left join tblContact p on p.ContactID = r.PupilID
            left join tblAcademicYear y on y.AcademicYear = r.AcademicYear
            where r.TransDate >= @FromDate and r.TransDate < @ToDate order by r.TransDate, r.TransNo, r.TransLineNo"}},
        {"BIQuery_DLReceiptRegister", New ReportQuery With {.Tables = LedgerTables, .Sql = "
            select r.TransID, r.TransNo, r.TransDate, r.TransValue, r.ReceiptType,
                case r.ReceiptType when 0 then 'Cash' when 1 then 'Cheque' when 2 then 'DirectDebit' when 3 then 'Card' when 4 then 'Online' when 5 then 'Other' when 6 then 'Transfer' when 8 then 'Returned' when 9 then 'None' end ReceiptTypeDsc,
                r.Narrative, r.ChequeNo, r.Debtor, " & DebtorName & ", d.AccountNo, r.InvoiceTransID, r.PaySlipNo, r.PaySlipDate, i.TransNo AllocatedToInvoice
            from tblDLReceipt r join tblContact c on c.ContactID = r.Debtor left join tblDebtor d on d.Debtor = r.Debtor left join tblDLInvoice i on i.TransID = r.InvoiceTransID
            where r.RecordDeleted = 0 and r.Status = 'A' and r.TransDate >= @FromDate and r.TransDate < @ToDate order by r.TransDate, r.TransNo"}},
        {"BIQuery_DLRefundRegister", New ReportQuery With {.Tables = LedgerTables.Concat({"CardTransaction"}).ToArray, .Sql = "
            select r.TransID, r.TransNo, r.TransDate, r.TransValue, l.TransValue LineValue, l.RefundType,
                case l.RefundType when 0 then 'None' when 1 then 'Card' when 2 then 'Other' when 3 then 'Failed' end RefundTypeDsc,
                r.Narrative, r.Debtor, " & DebtorName & ", d.AccountNo, r.InvoiceTransID, i.TransNo AllocatedToInvoice, l.ManualRef, t.CardTransRef
            from tblDLRefund r join tblDLRefundLine l on l.TransID = r.TransID and l.RecordDeleted = 0 join tblContact c on c.ContactID = r.Debtor
            left join tblDebtor d on d.Debtor = r.Debtor left join tblDLInvoice i on i.TransID = r.InvoiceTransID left join tblCardTransaction t on t.CardTransaction = l.CardTransaction
            where r.RecordDeleted = 0 and r.Status = 'A' and r.TransDate >= @FromDate and r.TransDate < @ToDate order by r.TransDate, r.TransNo"}},
        {"BIQuery_CardRegister", New ReportQuery With {.Tables = LedgerTables.Concat({"CardTransaction", "PaymentSchedule", "PaymentScheduleLine"}).ToArray, .Sql = "
            select t.CardTransaction, t.TransDate, t.TransValue, c.ContactID Debtor, t.CardTransRef, t.CardType, " & DebtorName & ", d.AccountNo, t.InvoiceTransID, i.TransNo AllocatedToInvoice
            from tblCardTransaction t left join tblDLInvoice i on i.TransID = t.InvoiceTransID left join tblPaymentScheduleLine l on l.PaymentScheduleLine = t.PaymentScheduleLine
            left join tblPaymentSchedule p on p.PaymentSchedule = l.PaymentSchedule left join tblContact c on c.ContactID = ifnull(i.Debtor, p.Debtor) left join tblDebtor d on d.Debtor = c.ContactID
            where t.RecordDeleted = 0 and t.Status = 'S' and t.TransDate >= @FromDate and t.TransDate < @ToDate order by t.TransDate"}},
        {"BIQuery_ListCardTransactions", New ReportQuery With {.Tables = LedgerTables.Concat({"CardTransaction", "DLInvoiceLine", "ServiceType", "ActivityRate", "LedgerCode"}).ToArray, .Sql = "
            select t.CardTransaction, t.TransDate, i.OrderNo ApplicationRef, c.Title DebtorTitle, c.FirstName DebtorFirstName, " & LedgerName & " DebtorLastName, p.FirstName PupilFirstName, p.LastName PupilLastName,
                s.ServiceTypeDsc ActivityTypeDsc, a.ActivityRateDsc ActivityDsc, k.LedgerCodeRef BudgetCode, t.TransValue Payment, n.GoodsValue + n.VATValue LineValue, i.TransValue, t.CardTransRef PaymentTransactionRef
            from tblCardTransaction t left join tblDLInvoice i on i.TransID = t.InvoiceTransID left join tblContact c on c.ContactID = i.Debtor
            left join tblDLInvoiceLine n on n.TransID = i.TransID and n.RecordDeleted = 0 left join tblContact p on p.ContactID = n.PupilID left join tblServiceType s on s.ServiceType = n.ServiceType
            left join tblActivityRate a on a.ActivityRate = n.ActivityRate left join tblLedgerCode k on k.LedgerCode = n.LedgerCode
            where t.RecordDeleted = 0 and t.Status = 'S' and t.TransDate >= @FromDate and t.TransDate < @ToDate order by t.TransDate, n.TransLineNo"}},
        {"BIQuery_PaymentScheduleDuePayments", New ReportQuery With {.Tables = {"PaymentSchedule", "PaymentScheduleLine", "Contact"}, .Sql = "
            select " & CardHolder & CardHolderWhere & " and l.Status = 'P' and date(l.ScheduleDate) = date(@ScheduleDate) order by LastName, c.FirstName"}},
        {"BIQuery_CardFailedScheduled", New ReportQuery With {.Tables = {"PaymentSchedule", "PaymentScheduleLine", "Contact", "CardTransaction"}, .Sql = "
            select t.StatusDetail, t.TransDate, " & CardHolder & "
            left join tblCardTransaction t on t.CardTransaction = (select x.CardTransaction from tblCardTransaction x where x.PaymentScheduleLine = l.PaymentScheduleLine and x.RecordDeleted = 0 order by x.TransDate desc limit 1)" &
            CardHolderWhere & " and l.Status = 'F' order by LastName, c.FirstName"}},
        {"BIQuery_PrintUsers", New ReportQuery With {.Tables = {"User", "Contact", "Teacher"}, .Sql = "
            select c.FirstName, c.LastName, c.Email from tblUser u join tblContact c on c.ContactID = u.UserID
            where u.RecordDeleted = 0 and (@JobRole = @EmptyID or u.UserID in (select TeacherID from tblTeacher where JobRole = @JobRole and RecordDeleted = 0))
            order by c.LastName, c.FirstName"}},
        {"BIQuery_TeacherSchedule", New ReportQuery With {.Tables = {"Diary", "Teacher", "Contact", "ActivityPlanYear", "ActivityPlan", "Activity"}, .Sql = "
            select c.ContactID TeacherId, c.Title, c.FirstName TeacherFirstName, c.LastName TeacherLastName, c.KnownAs, c.Mobile1 MobileTelNo, c.Email EmailAddress, c.WorkEmail, c.Mobile1,
                date(e.StartDateTime) StartDate, cast(strftime('%w', e.StartDateTime) as int) DayOfWeekNo,
                case strftime('%w', e.StartDateTime) when '0' then 'Sunday' when '1' then 'Monday' when '2' then 'Tuesday' when '3' then 'Wednesday' when '4' then 'Thursday' when '5' then 'Friday' else 'Saturday' end DayOfWeek,
                strftime('%H:%M', e.StartDateTime) StartDateTimeString, strftime('%H:%M', e.StartDateTime, '+' || e.Duration || ' minutes') EndDateTimeString,
                e.StartDateTime StartTime, strftime('%Y-%m-%d %H:%M:%f', e.StartDateTime, '+' || e.Duration || ' minutes') EndTime, e.Duration TeacherDuration, e.ContactCategory,
                e.TravelDistance, e.TravelAllowance, e.BreakAllowance, e.TaskResult, y.Frequency, p.ActivityPlan, p.ActivityPlanDsc, a.ActivityDsc,
                v.ContactName VenueName, v.AddressLine1 VenueAddressLine1, v.AddressLine2 VenueAddressLine2, v.Town VenueTown, v.County VenueCounty, v.PostCode VenuePostCode
            from tblDiary e join tblTeacher t on t.TeacherID = e.TeacherID and t.RecordDeleted = 0 join tblContact c on c.ContactID = t.TeacherID
            left join tblActivityPlanYear y on y.ActivityPlanYear = e.ActivityPlanYear left join tblActivityPlan p on p.ActivityPlan = y.ActivityPlan
            left join tblActivity a on a.Activity = p.Activity left join tblContact v on v.ContactID = p.VenueID
            where e.RecordDeleted = 0 and e.StartDateTime >= @FromWeekDate and e.StartDateTime < strftime('%Y-%m-%d %H:%M:%f', @FromWeekDate, '+7 days')
                and (@TeacherID = @EmptyID or e.TeacherID = @TeacherID)
            order by c.LastName, c.FirstName, e.StartDateTime"}},
        {"BIQuery_ActivityHierarchy", New ReportQuery With {.Tables = {"TeacherActivityType", "ActivityGroup", "Activity"}, .Sql = "
            select t.TeacherActivityTypeDsc, g.ActivityGroupDsc, a.ActivityDsc from tblActivity a join tblActivityGroup g on g.ActivityGroup = a.ActivityGroup and g.RecordDeleted = 0
            left join tblTeacherActivityType t on t.TeacherActivityType = g.TeacherActivityType
            where a.RecordDeleted = 0 and a.Archive = 0 order by t.TeacherActivityTypeDsc, g.ActivityGroupDsc, a.ActivityDsc"}}}

    ''' <summary>
    ''' The rows of the query the posted command names, as a data set of one table (the reply's
    ''' ReplyObject, as 039's PostSQLCommandModelAsync reads it back with Newtonsoft).
    ''' </summary>
    Private Function ExecuteSelectQuery(Db As SqliteConnection, Body As String) As ServerReplyContext
        Dim Reply As New ServerObjectReplyContext(Of String)
        Dim Rows = ReadReportRows(Db, Body, Reply)
        If Rows Is Nothing Then Return Reply
        Dim Data As New DataSet
        Data.Tables.Add(Rows)
        Reply.ReplyObject = JsonConvert.SerializeObject(Data)
        Return Reply
    End Function

    ''' <summary>
    ''' The query's columns, each as its name and its type's full name (039's ExecuteSelectAsJsonAsync
    ''' types its table by them).
    ''' </summary>
    Private Function ExecuteSelectSchemaInfo(Db As SqliteConnection, Body As String) As ServerReplyContext
        Dim Reply As New ServerObjectReplyContext(Of List(Of Tuple(Of String, String)))
        Dim Rows = ReadReportRows(Db, Body, Reply)
        If Rows IsNot Nothing Then Reply.ReplyObject = Rows.Columns.Cast(Of DataColumn).Select(Function(c) Tuple.Create(c.ColumnName, c.DataType.FullName)).ToList()
        Return Reply
    End Function

    ''' <summary>
    ''' The query's rows as a JSON array of objects, one member a column, a column with no value left
    ''' out (039's ExecuteSelectAsJsonAsync types them by the columns that ExecuteSelectSchemaInfo gave).
    ''' </summary>
    Private Function ExecuteSelectAsJson(Db As SqliteConnection, Body As String) As ServerReplyContext
        Dim Reply As New ServerObjectReplyContext(Of String)
        Dim Rows = ReadReportRows(Db, Body, Reply)
        If Rows IsNot Nothing Then Reply.ReplyObject = JsonConvert.SerializeObject(Rows, New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore})
        Return Reply
    End Function

    ''' <summary>
    ''' The query's rows in a table of its row model's columns (a query that has no 038 model, and a
    ''' stored query's select, keep the columns the select names); Nothing, with the reason set on
    ''' Reply, when the command is neither a query held here nor a select and nothing else.
    ''' </summary>
    Private Function ReadReportRows(Db As SqliteConnection, Body As String, Reply As ServerReplyContext) As DataTable
        Dim Command = JsonConvert.DeserializeObject(Of SQLCommandModel)(Body)
        Dim Query As ReportQuery = Nothing
        Dim RowModel As Type = Nothing
        If ReportQueries.TryGetValue(If(Command?.Commandtext, ""), Query) Then
            For Each Name In Query.Tables
                EnsureTable(Db, GetModelTable(Name))
            Next
            RowModel = ModelAssembly.GetType($"Tortenix.Xperios.Models.{Command.Commandtext}Model", False, True)
        ElseIf IsSelectOnly(Db, Command?.Commandtext) Then
            Query = New ReportQuery With {.Sql = Command.Commandtext}
        Else
            Reply.SetError("Execute Select Query", $"The data server runs a select and nothing else, not {Command?.Commandtext}")
            Return Nothing
        End If
        Dim Rows As New DataTable(Command.Commandtext)
        If RowModel IsNot Nothing Then
            For Each Prop In RowModel.GetProperties().Where(Function(p) p.DeclaringType Is RowModel AndAlso IsColumnType(p.PropertyType))
                Rows.Columns.Add(Prop.Name, If(Nullable.GetUnderlyingType(Prop.PropertyType), Prop.PropertyType))
            Next
        End If
        Using Cmd As New SqliteCommand(Query.Sql, Db)
            ' "No job role"/"no teacher" comes as the empty key, which the selects compare with @EmptyID.
            Cmd.Parameters.AddWithValue("@EmptyID", ToDb(Guid.Empty))
            For Each Parameter In If(Command.SQLParameterModels, New List(Of SQLParameterModel))
                Dim Value As Object
                Select Case Parameter.ParameterDataType
                    Case GetType(Boolean).ToString : Value = Parameter.ParameterBooleanValue
                    Case GetType(Date).ToString : Value = Parameter.ParameterDateValue
                    Case GetType(Guid).ToString : Value = Parameter.ParameterGuidValue
                    Case Else : Value = Parameter.Value
                End Select
                Cmd.Parameters.AddWithValue("@" & Parameter.ParameterName, ToDb(Value))
            Next
            Using Reader = Cmd.ExecuteReader()
                If RowModel Is Nothing Then
                    For i = 0 To Reader.FieldCount - 1
                        Rows.Columns.Add(Reader.GetName(i), GetType(String))
                    Next
                End If
                While Reader.Read()
                    Dim Row = Rows.NewRow()
                    For i = 0 To Reader.FieldCount - 1
                        Dim Column = Rows.Columns(Reader.GetName(i))
                        If Column IsNot Nothing Then Row(Column) = If(FromDb(Reader.GetValue(i), Column.DataType), DBNull.Value)
                    Next
                    Rows.Rows.Add(Row)
                End While
            End Using
        End Using
        Return Rows
    End Function

    ''' <summary>
    ''' Whether Sql is a select and nothing else: it begins with SELECT (or WITH), and SQLite takes it
    ''' as one statement that writes nothing, with only blanks after it. A text SQLite cannot prepare
    ''' passes, so that running it answers with SQLite's own error.
    ''' </summary>
    Private Shared Function IsSelectOnly(Db As SqliteConnection, Sql As String) As Boolean
        Dim Text = If(Sql, "").TrimStart()
        If Not (Text.StartsWith("select", StringComparison.OrdinalIgnoreCase) OrElse Text.StartsWith("with", StringComparison.OrdinalIgnoreCase)) Then Return False
        Dim Statement As SQLitePCL.sqlite3_stmt = Nothing
        Dim Rest As String = Nothing
        If SQLitePCL.raw.sqlite3_prepare_v2(Db.Handle, Text, Statement, Rest) <> SQLitePCL.raw.SQLITE_OK Then Return True
        Using Statement
            Return SQLitePCL.raw.sqlite3_stmt_readonly(Statement) <> 0 AndAlso String.IsNullOrWhiteSpace(Rest)
        End Using
    End Function

End Class
