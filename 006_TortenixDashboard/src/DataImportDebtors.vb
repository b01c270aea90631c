' Defines the spreadsheet columns for individual and organisation payer imports, checks each
' worksheet row of payer data, and turns prepared table rows into debtor records with optional
' opening-balance journals. A DataImportCommon instance, built in the constructor from the same
' connection and import type, supplies the required-column count and builds the contact and debtor
' entities. Validation walks the accepted headers in step with the row's cells, collecting
' messages and sorting each row into a valid or invalid list. Import checks each row against
' stored records and debtors queued earlier in the run, queues new debtors, saves them in batches
' of 500, and writes all journals after the last debtor save.
Imports Tortenix.Dashboard.DataImportCommon
Imports Tortenix.DataObject

''' <summary>
''' Holds one connection context for every data-access object it creates; ValidatePayers and
''' ImportDebtor both use the shared DataImportCommon helper.
''' </summary>
Public Class DataImportDebtors

    ''' <summary>
    ''' Connection context passed to every Debtor, Contact, ParameterFinance, LedgerCode,
    ''' Department, BillingType and Journal call in this class.
    ''' </summary>
    Dim m_ConnectionKey As ConnectionContext
    Dim DataImportCommon As DataImportCommon
    ''' <summary>
    ''' Stored import type; the two field-list methods take their own ImportType argument rather
    ''' than reading this field.
    ''' </summary>
    Dim m_ImportType As DataImportCommon.ImportType

    Public Sub New(ConnectionKey As ConnectionContext, ImportType As DataImportCommon.ImportType)
        m_ConnectionKey = ConnectionKey
        m_ImportType = ImportType
        ' Built after both fields are set, so the helper gets the same connection and import type
        ' as this instance.
        DataImportCommon = New DataImportCommon(m_ConnectionKey, ImportType)
    End Sub

    ''' <summary>
    ''' Appends the individual-payer column definitions to the caller's list, each mapping a
    ''' spreadsheet header such as PayerLastName to a table column. The list is changed in place and
    ''' nothing checks for duplicates, so calling this twice adds every field twice.
    ''' </summary>
    Public Sub AddDebtorImportFields(ImportType As DataImportCommon.ImportType, importFields As List(Of DataImportField))
        With importFields
            ' The account number maps to tblDebtor, the contact fields to tblContact and the
            ' balance to tblJournalLine. In this list the eighth argument is True only for
            ' LastName, and the trailing argument is set for Title, FirstName, LastName,
            ' AddressLine1 and PostCode.
            .Add(New DataImportField(ImportType, "tblDebtor", "AccountNo", "PayerAccountNo", GetType(String), False, "", False, 30))
            .Add(New DataImportField(ImportType, "tblContact", "Title", "PayerTitle", GetType(String), False, "", False, 10, , True))
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "PayerFirstName", GetType(String), False, "", False, 30, , True))
            .Add(New DataImportField(ImportType, "tblContact", "MiddleName", "PayerMiddleName", GetType(String), False, "", False, 30))
            .Add(New DataImportField(ImportType, "tblContact", "LastName", "PayerLastName", GetType(String), False, "", True, 30, , True))
            .Add(New DataImportField(ImportType, "tblContact", "Mobile1", "PayerMobTelNo", GetType(String), False, "", False, 20))
            .Add(New DataImportField(ImportType, "tblContact", "LandLine1", "PayerHomeTelNo", GetType(String), False, "", False, 20))
            .Add(New DataImportField(ImportType, "tblContact", "LandLine2", "PayerBusinessTelNo", GetType(String), False, "", False, 20))
            .Add(New DataImportField(ImportType, "tblContact", "FaxNo", "PayerFaxNo", GetType(String), False, "", False, 20))
            .Add(New DataImportField(ImportType, "tblContact", "EmailAddress", "PayerEmailAddress", GetType(String), False, "", False, 100))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine1", "PayerAddressLine1", GetType(String), False, "", False, 50, , True))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine2", "PayerAddressLine2", GetType(String), False, "", False, 50))
            .Add(New DataImportField(ImportType, "tblContact", "Town", "PayerTown", GetType(String), False, "", False, 50))
            .Add(New DataImportField(ImportType, "tblContact", "County", "PayerCounty", GetType(String), False, "", False, 50))
            .Add(New DataImportField(ImportType, "tblContact", "Country", "PayerCountry", GetType(String), False, "", False, 50))
            .Add(New DataImportField(ImportType, "tblContact", "PostCode", "PayerPostCode", GetType(String), False, "", False, 9, , True))
            .Add(New DataImportField(ImportType, "tblContact", "Notes", "PayerNotes", GetType(String), False, "", False, 0))
            ' PayerBalance is the only Decimal field and defaults to 0 rather than an empty
            ' string; ImportDebtor reads it to decide whether to create an opening-balance
            ' journal.
            .Add(New DataImportField(ImportType, "tblJournalLine", "TransValue", "PayerBalance", GetType(Decimal), False, 0, False, 0))
        End With
    End Sub

    ''' <summary>
    ''' Organisation layout: one ContactName column replaces the personal name fields and one
    ''' PayerTelNo replaces the home and business numbers. Shared headers keep the same names, so
    ''' ImportDebtor reads both layouts with the same column keys.
    ''' </summary>
    Public Sub AddDebtorOrganisationImportFields(ImportType As DataImportCommon.ImportType, importFields As List(Of DataImportField))
        With importFields
            .Add(New DataImportField(ImportType, "tblDebtor", "AccountNo", "PayerAccountNo", GetType(String), False, "", False, 30))
            ' Here both ContactName and PostCode carry True in the eighth argument, whereas the
            ' individual list sets it only for LastName.
            .Add(New DataImportField(ImportType, "tblContact", "ContactName", "PayerName", GetType(String), False, "", True, 100, , True))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine1", "PayerAddressLine1", GetType(String), False, "", False, 50))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine2", "PayerAddressLine2", GetType(String), False, "", False, 50))
            .Add(New DataImportField(ImportType, "tblContact", "Town", "PayerTown", GetType(String), False, "", False, 50))
            .Add(New DataImportField(ImportType, "tblContact", "County", "PayerCounty", GetType(String), False, "", False, 50))
            .Add(New DataImportField(ImportType, "tblContact", "Country", "PayerCountry", GetType(String), False, "", False, 50))
            .Add(New DataImportField(ImportType, "tblContact", "PostCode", "PayerPostCode", GetType(String), False, "", True, 9, , True))
            .Add(New DataImportField(ImportType, "tblContact", "LandLine1", "PayerTelNo", GetType(String), False, "", False, 20))
            .Add(New DataImportField(ImportType, "tblContact", "Mobile1", "PayerMobTelNo", GetType(String), False, "", False, 20))
            .Add(New DataImportField(ImportType, "tblContact", "FaxNo", "PayerFaxNo", GetType(String), False, "", False, 20))
            .Add(New DataImportField(ImportType, "tblContact", "EmailAddress", "PayerEmailAddress", GetType(String), False, "", False, 100))
            .Add(New DataImportField(ImportType, "tblContact", "Notes", "PayerNotes", GetType(String), False, "", False, 0))
            .Add(New DataImportField(ImportType, "tblJournalLine", "TransValue", "PayerBalance", GetType(Decimal), False, 0, False, 0))
        End With
    End Sub

    ''' <summary>
    ''' Checks one worksheet row against the headers already accepted in validationResult, appending
    ''' messages there and putting the row into validationData's valid or invalid list. A row is
    ''' valid only when no cell-level check fails.
    ''' </summary>
    Sub ValidatePayers(wRow As Infragistics.Documents.Excel.WorksheetRow, ByVal validationResult As DataImportValidationResult, ByVal validationData As ValidationData)

        ' Counts headers whose names contain Title, LastName, AddressLine1 or PostCode; compared
        ' after the loop with the helper's required-column count.
        Dim FieldCount = 0
        Dim AccountNo = ""
        ' Also used as the cell index: the nth header reads cell n, so ValidHeaders must enumerate
        ' in the worksheet's column order.
        Dim PayerDetailsCount = 0
        Dim ErrorCount = 0

        For Each validHeader In validationResult.ValidHeaders
            ' Contains is a substring test, so PayerTitle, PayerLastName and similar headers
            ' count; each matching header adds one whatever its cell holds.
            If validHeader.Value.FieldName.Contains("Title") OrElse validHeader.Value.FieldName.Contains("LastName") _
                     OrElse validHeader.Value.FieldName.Contains("AddressLine1") OrElse validHeader.Value.FieldName.Contains("PostCode") Then
                FieldCount += 1
            End If

            ' Captures the account number earlier in the same pass than the duplicate check below;
            ' a blank cell leaves AccountNo as an empty string.
            If validHeader.Value.FieldName.ToLower = "payeraccountno" Then
                If wRow.Cells(PayerDetailsCount).Value IsNot Nothing AndAlso wRow.Cells(PayerDetailsCount).Value.ToString <> "" Then
                    AccountNo = wRow.Cells(PayerDetailsCount).Value.ToString
                End If
            End If

            If validHeader.Value.FieldName.ToLower = "payertitle" Then
                If (wRow.Cells(PayerDetailsCount).Value Is Nothing OrElse wRow.Cells(PayerDetailsCount).Value.ToString = "") Then
                    ' Messages add 1 to the zero-based row Index so the number matches the row a
                    ' user sees in the worksheet.
                    validationResult.InvalidData.Add($"ERROR - Payer at Row {wRow.Index + 1} does not have a Title and this is required")
                    ErrorCount += 1
                End If
            End If
            If validHeader.Value.FieldName.ToLower = "payerlastname" Then
                If (wRow.Cells(PayerDetailsCount).Value Is Nothing OrElse wRow.Cells(PayerDetailsCount).Value.ToString = "") Then
                    validationResult.InvalidData.Add($"ERROR - Payer at Row {wRow.Index + 1} does not have a Last Name and this is required")
                    ErrorCount += 1
                End If
            End If
            If validHeader.Value.FieldName.ToLower = "payeraddressline1" Then
                If (wRow.Cells(PayerDetailsCount).Value Is Nothing OrElse wRow.Cells(PayerDetailsCount).Value.ToString = "") Then
                    validationResult.InvalidData.Add($"ERROR - Payer at Row {wRow.Index + 1} does not have an Address Line 1 and this is required")
                    ErrorCount += 1
                End If
            End If
            If validHeader.Value.FieldName.ToLower = "payerpostcode" Then
                If (wRow.Cells(PayerDetailsCount).Value Is Nothing OrElse wRow.Cells(PayerDetailsCount).Value.ToString = "") Then
                    validationResult.InvalidData.Add($"ERROR - Payer at Row {wRow.Index + 1} does not have a Post Code and this is required")
                    ErrorCount += 1
                End If
            End If

            ' Runs for any header containing AccountNo. Since the capture above happens first in
            ' the same pass, the lookup uses this row's number, or an empty string when the cell
            ' is blank; any stored debtor with that number fails the row.
            If validHeader.Value.FieldName.Contains("AccountNo") Then
                Dim foundDebtor As Tortenix.DataObject.Models.tblDebtor
                Using mDebtor As New Debtor(m_ConnectionKey)
                    foundDebtor = mDebtor.GetDebtorByAccountNo(AccountNo)
                End Using
                If foundDebtor IsNot Nothing Then
                    validationResult.InvalidData.Add($"ERROR - Payer at Row {wRow.Index + 1} has an Account No of {AccountNo} that is already used for a different payer")
                    ErrorCount += 1
                End If
            End If

            PayerDetailsCount += 1

        Next

        ' Evaluated once per row, so when required headers are absent this message is added again
        ' for every row validated.
        If FieldCount < DataImportCommon.GetNoOfRequiredColumns Then validationResult.InvalidData.Add("ERROR - column headers Payer Title, LastName, AddressLine1 & PostCode are Required.")

        ' Only the cell-level errors decide the row's list; a row can land in ValidData even when
        ' the header message above was added.
        If ErrorCount = 0 Then
            validationData.ValidData.Add(wRow)
        Else
            validationData.InvalidData.Add(wRow)

        End If

    End Sub

    ''' <summary>
    ''' Creates debtors from the prepared rows. Each row is checked for an existing debtor or
    ''' contact, in the database and among debtors queued earlier in this call; new debtors go to
    ''' AddDebtors and a non-zero balance to AddJournals. Individual selects the personal-name or
    ''' organisation matching rules and column names.
    ''' </summary>
    Sub ImportDebtor(ByVal importResult As DataImportResult, ByVal DTDataImport As DataTable, ByVal processProgressReporter As CoreV4.ProcessProgessReporter, _
                     ByVal processProgressReporterMinor As CoreV4.ProcessProgessReporter, validationResult As DataImportValidationResult, updateContext As UpdateContext, Individual As Boolean)

        Dim AddDebtors As New List(Of Tortenix.DataObject.Models.tblDebtor)
        Dim AddJournals As New List(Of Tortenix.DataObject.Models.tblJournal)
        ' Counts debtors queued in this call; rows skipped as existing do not add to it.
        Dim recordCount = 0
        ' Threshold for the next batch save. Each batch-saved debtor adds 1, so SaveCount - 500 is
        ' always the number already saved in batches.
        Dim SaveCount = 500


        For Each DtRow As DataRow In DTDataImport.Rows

            processProgressReporter.SetProgress("Importing Debtors", recordCount, DTDataImport.Rows.Count)

            Dim exists As Boolean = False
            Dim existingContact As Tortenix.DataObject.Models.tblContact = Nothing
            ' Set only when the row has no account number; it then overrides whatever account
            ' number setDebtorDetails assigns.
            Dim defaultAccountNo As String = Nothing
            'Set Debtor Details
            If DtRow("PayerAccountNo") IsNot Nothing AndAlso DtRow("PayerAccountNo").ToString <> "" Then

                Dim existingDebtor As DataObject.Models.tblDebtor
                Using mDebtor As New Debtor(m_ConnectionKey)
                    existingDebtor = mDebtor.GetDebtorByAccountNo(DtRow("PayerAccountNo"))
                End Using

                If existingDebtor IsNot Nothing Then
                    exists = True
                Else
                    ' Catches a number repeated within the same import. Debtors already flushed in
                    ' a batch are gone from this list but are found by the database lookup above.
                    For Each addDebt In AddDebtors
                        If addDebt.AccountNo = DtRow("PayerAccountNo") Then
                            exists = True
                        End If
                    Next
                End If

            Else
                ' Rows without an account number all receive the finance default account number,
                ' or 0 when none is set, and skip the account-number duplicate check.
                Dim paramFinance = ParameterFinance.tblParameterFinance(m_ConnectionKey)
                Dim AccNo = ""
                If paramFinance.DefaultDebtorAccountNo IsNot Nothing Then
                    AccNo = paramFinance.DefaultDebtorAccountNo
                Else
                    AccNo = "0"
                End If

                defaultAccountNo = AccNo

                If Individual = True Then

                    Dim contacts As New List(Of dtoContactLookup)
                    Using mcontact As New Contact(m_ConnectionKey)
                        ' Candidates are stored contacts sharing the last name; the remaining
                        ' fields are compared below.
                        contacts = mcontact.ContactLookup(False, "LastName", DtRow("PayerLastName"))
                    End Using

                    'Check against already added contacts

                    For Each addDebt In AddDebtors
                        ' Pending debtors that match on all five name and address fields are added
                        ' as lookup entries, so a row repeated within the file is compared
                        ' alongside stored contacts.
                        If addDebt.tblContactByDebtor.LastName = DtRow("PayerLastName") AndAlso _
                            addDebt.tblContactByDebtor.AddressLine1 = DtRow("PayerAddressLine1") AndAlso _
                            addDebt.tblContactByDebtor.FirstName = DtRow("PayerFirstName") AndAlso _
                            addDebt.tblContactByDebtor.Title = DtRow("PayerTitle") AndAlso _
                             addDebt.tblContactByDebtor.PostCode = DtRow("PayerPostCode") Then

                            Dim dtoContact As New Tortenix.DataObject.dtoContactLookup
                            ' The pending entry gets a freshly generated ID rather than its
                            ' contact's own ID, and GetContact below is called with that new ID.
                            dtoContact.ID = Guid.NewGuid
                            dtoContact.Title = addDebt.tblContactByDebtor.Title
                            dtoContact.FirstName = addDebt.tblContactByDebtor.FirstName
                            dtoContact.LastName = addDebt.tblContactByDebtor.LastName
                            dtoContact.AddressLine1 = addDebt.tblContactByDebtor.AddressLine1
                            dtoContact.Postcode = addDebt.tblContactByDebtor.PostCode
                            contacts.Add(dtoContact)

                        End If
                    Next


                    For Each contactItem In contacts
                        If contactItem.FirstName = DtRow("PayerFirstName") AndAlso _
                            contactItem.Title = DtRow("PayerTitle") AndAlso _
                            contactItem.AddressLine1 = DtRow("PayerAddressLine1") AndAlso _
                            contactItem.Postcode = DtRow("PayerPostCode") Then

                            'Contact has  been found in the database
                            Using mcontact As New Contact(m_ConnectionKey)

                                'if the contact is not a debtor, or a debtor and creditor
                                'Nothing can be done with a contact that is only a creditor, contacts
                                'are assigned to creditors.
                                If mcontact.GetContact(contactItem.ID) IsNot Nothing Then
                                    ' Tests bit value 2 of ContactCategory: when clear the stored
                                    ' contact is reused for the new debtor, when set the row is
                                    ' skipped.
                                    If Not (mcontact.GetContact(contactItem.ID).ContactCategory And 2) = 2 Then
                                        existingContact = mcontact.GetContact(contactItem.ID)
                                    Else
                                        exists = True
                                    End If
                                Else
                                    ' When GetContact returns Nothing for the candidate's ID the
                                    ' row is also treated as existing; pending entries from the
                                    ' list above reach this test with their generated IDs.
                                    exists = True
                                End If
                            End Using

                        End If
                    Next

                Else

                    Dim contacts As New List(Of dtoContactLookup)
                    Using mcontact As New Contact(m_ConnectionKey)
                        contacts = mcontact.ContactNonIndividualLookup(False, "ContactName", DtRow("PayerName"))
                    End Using

                    For Each contactItem In contacts
                        If contactItem.AddressLine1 = DtRow("PayerAddressLine1") AndAlso _
                            contactItem.Postcode = DtRow("PayerPostCode") Then

                            exists = True
                            Exit For
                        End If
                    Next

                End If
            End If


            If exists = False Then

                Dim newContact As New Tortenix.DataObject.Models.tblContact
                If existingContact Is Nothing Then
                    ' With no reusable contact a new one is built from the Payer-prefixed columns;
                    ' otherwise the stored contact is attached to the new debtor.
                    newContact = CType(DataImportCommon.setContactDetails(DtRow, "Payer", Individual), Tortenix.DataObject.Models.tblContact)
                Else
                    newContact = existingContact
                End If

                ' Remission column names handed to setDebtorDetails.
                Dim RemissionFields() = New String() {"PayerSchoolRemission", "PayerCentreRemission", "PayerGroupRemission", "PayerResourceRemission", "PayerSubscriptionRemission"}
                Dim NewDebtor = CType(DataImportCommon.setDebtorDetails(DtRow, RemissionFields, newContact.ContactID, Individual), Tortenix.DataObject.Models.tblDebtor)
                ' Attaching the contact here lets later rows compare against tblContactByDebtor in
                ' the pending-list check.
                NewDebtor.tblContactByDebtor = newContact
                ' Replaces the account number for rows that had none, so all such rows share the
                ' same default value.
                If defaultAccountNo IsNot Nothing Then NewDebtor.AccountNo = defaultAccountNo
                AddDebtors.Add(NewDebtor)
                'By Default the Payer at the time of running the report is actually the Debtor in the background.

                If DtRow("PayerBalance").ToString <> "0" AndAlso DtRow("PayerBalance").ToString <> "" Then
                    Dim newJournal As New Tortenix.DataObject.Models.tblJournal
                    Dim newJournalLine As New Tortenix.DataObject.Models.tblJournalLine
                    Dim ledgerCodes As List(Of Tortenix.DataObject.dtoLedgerCodeLookup)
                    Using mLedgerCodes As New LedgerCode(m_ConnectionKey)
                        ledgerCodes = mLedgerCodes.LedgerCodeLookup(False)
                    End Using

                    newJournalLine.AccountType = 127
                    newJournalLine.AccountNo = NewDebtor.Debtor

                    ' Prefers the ledger code described exactly as Default Ledger Code. Otherwise
                    ' LedgerCodeId is still Guid.Empty on the new line and the first code from the
                    ' lookup is used, so at least one ledger code must exist.
                    For Each ledgerCodeItem In ledgerCodes
                        If ledgerCodeItem.LedgerCodeDsc = "Default Ledger Code" Then
                            newJournalLine.LedgerCodeId = ledgerCodeItem.ID.Value
                            Exit For
                        End If
                    Next
                    If newJournalLine.LedgerCodeId = Guid.Empty Then
                        newJournalLine.LedgerCodeId = ledgerCodes(0).ID.Value
                    End If

                    newJournalLine.Narrative = "Previous Balance"
                    newJournalLine.TransDate = Now
                    newJournalLine.TransLineNo = 1
                    newJournalLine.TransValue = CType(DtRow("PayerBalance"), Decimal)

                    Dim defaultDept As List(Of Tortenix.DataObject.dtoDepartmentLookup)
                    Using mDept As New Department(m_ConnectionKey)
                        defaultDept = mDept.DepartmentLookup(False)
                    End Using
                    ' Uses the first department returned and the billing period containing the
                    ' current time for the first billing type returned for T; both lookups must
                    ' return at least one item.
                    newJournalLine.Department = defaultDept(0).ID.Value
                    Using BillingType As New BillingType(m_ConnectionKey)
                        Dim currentPeriod As List(Of DataObject.dtoBillingTypeLookup) = BillingType.BillingTypeLookup(False, "T", False)
                        newJournalLine.BillingPeriod = BillingType.GetBillingPeriodFromDate(currentPeriod(0).ID, Now).BillingPeriod
                    End Using

                    newJournal.tblJournalLines.Add(newJournalLine)
                    ' Each journal holds this single line and stays in memory until every debtor
                    ' has been saved.
                    AddJournals.Add(newJournal)
                End If
                ' Only rows that produce a debtor advance recordCount, so the batch threshold
                ' counts queued debtors, not table rows.
                recordCount += 1

            Else

                If Individual = True Then
                    ' Skipped rows are reported as information rather than errors and are not
                    ' counted as imported.
                    importResult.Information.Add(String.Format("Debtor: {0} {1} already exists in the database and has not been imported.", DtRow("PayerFirstName"), DtRow("PayerLastName")))
                Else
                    importResult.Information.Add(String.Format("Debtor: {0} already exists in the database and has not been imported.", DtRow("PayerName")))
                End If


            End If

            ' When 500 more debtors have been queued since the last flush, all pending ones are
            ' saved. Example: at recordCount 500 the flush saves 500 and raises SaveCount to 1000,
            ' so the next flush waits until recordCount reaches 1000.
            If recordCount >= SaveCount Then

                ' ToArray takes a copy so saved debtors can be removed from AddDebtors inside the
                ' loop.
                For Each addDebtor In AddDebtors.ToArray

                    ' SaveCount - recordCount starts at 0 and rises by one per saved debtor,
                    ' giving progress 0 to 499 out of 500.
                    processProgressReporterMinor.SetProgress("Importing Debtors", SaveCount - recordCount, 500)

                    Using mDebtor As New Debtor(m_ConnectionKey)
                        mDebtor.UpdateDebtor(updateContext, addDebtor)
                    End Using
                    importResult.RecordsImported += 1
                    ' Removing each saved debtor keeps the final loop from saving it again.
                    AddDebtors.Remove(addDebtor)
                    SaveCount += 1

                Next
                processProgressReporterMinor.ResetProgress()

            End If

        Next

        ' Saves debtors left after the last full batch; unlike batch saves, these are not added to
        ' RecordsImported one by one.
        For Each addDebtor In AddDebtors
            processProgressReporterMinor.SetProgress("Saving Debtors", recordCount, AddDebtors.Count)
            Using mDebtor As New Debtor(m_ConnectionKey)
                mDebtor.UpdateDebtor(updateContext, addDebtor)
            End Using

        Next

        ' Journals are saved only after every debtor, using one Journal object for all of them.
        Using mJournal As New Journal(m_ConnectionKey)

            For Each addJournal In AddJournals
                mJournal.UpdateJournal(updateContext, addJournal)
            Next

        End Using

        processProgressReporter.ResetProgress()
        ' Adds the debtors saved in the final loop: recordCount minus those saved in batches.
        ' Example: 1,200 queued gives batches at 500 and 1,000, SaveCount ends at 1,500, and 1,200
        ' - 1,000 adds 200, for 1,200 in total.
        importResult.RecordsImported += recordCount - (SaveCount - 500)

    End Sub

End Class
