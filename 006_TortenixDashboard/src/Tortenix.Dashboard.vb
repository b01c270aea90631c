' Wraps a remote debtor (payer) service for the dashboard. Most methods pass this instance's
' ConnectionKey and their arguments to the inherited Client, copy any returned collection into a
' new List, and start change tracking on single records so that later edits can be detected.
' Update methods call the service only when tracking reports edits, then accept the changes so the
' same objects can be edited and saved again. Local logic validates a payer's details, merges
' direct debit details and remissions from one debtor onto another, and exports a posted journal's
' direct debit lines in a layout chosen by the current customer number. The export builds a
' DataTable, asks the user where to save it, and writes CSV, fixed-width text, or an Excel
' workbook made from a temporary CSV. Option Strict Off is what lets the export compare and
' multiply amounts that are stored as text in that table.
Option Strict Off
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports System.ServiceModel
Imports System.IO
Imports System.Text


Public Class Debtor
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IDebtor)

    ''' <summary>
    ''' The connection context goes to the base client, which exposes it as ConnectionKey; every
    ''' service call in this class sends that key.
    ''' </summary>
    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    ''' <summary>
    ''' Overrides the base class's endpoint hook with the address that DashboardCloudService
    ''' resolves for the "Debtor" and "Education" keys.
    ''' </summary>
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("Debtor", "Education"))
    End Function

    ''' <summary>
    ''' Fetches one debtor and turns on tracking for it and its related objects, so that
    ''' UpdateDebtor can later see edits through HasChanges.
    ''' </summary>
    Public Function GetDebtor(Debtor As Guid) As Tortenix.DataObject.Models.tblDebtor
 
        Dim Model As Tortenix.DataObject.Models.tblDebtor = Nothing

        Model = Client.GetDebtor(ConnectionKey, Debtor)
        ' Tracking has to start only after the model is received, so the state as loaded becomes
        ' the baseline and is not itself counted as a change.
        Model.StartTrackingAll

        Return Model
      
    End Function


    ''' <summary>
    ''' Unlike GetDebtor, this returns the debtor with its contact and does not start change
    ''' tracking, so edits to it are not recorded unless the caller starts tracking. The export
    ''' below uses it only to read details.
    ''' </summary>
    Public Function GetDebtorWithContact(Debtor As Guid) As Tortenix.DataObject.Models.tblDebtor

        Dim Model As Tortenix.DataObject.Models.tblDebtor = Nothing

        Model = Client.GetDebtorWithContact(ConnectionKey, Debtor)
        
        Return Model

    End Function

    ''' <summary>
    ''' Copies the service's collection into a new List. The List constructor throws if the service
    ''' returns Nothing rather than an empty collection.
    ''' </summary>
    Public Function GettblDebtorList() As List(Of Tortenix.DataObject.Models.tblDebtor)

        Dim Models As List(Of Tortenix.DataObject.Models.tblDebtor)

        ' Read A Collection Of tblDebtor Records
        Models = New List(Of Tortenix.DataObject.Models.tblDebtor)(Client.GettblDebtorList(ConnectionKey))

        Return Models

    End Function

    ''' <summary>
    ''' Sends the debtor only when the debtor or its contact has edits. A missing contact counts as
    ''' unchanged, so only the debtor's own flag decides.
    ''' </summary>
    Public Sub UpdateDebtor(UpdateContext As Tortenix.DataObject.UpdateContext, tblDebtor As Tortenix.DataObject.Models.tblDebtor)

       
        ' Check for tblDebtor Changes
        If tblDebtor.HasChanges OrElse (tblDebtor.tblContactByDebtor IsNot Nothing AndAlso tblDebtor.tblContactByDebtor.HasChanges) Then

            ' AcceptAllChanges comes after the service call, so if the call throws, the edits stay
            ' pending and a retry sends them again.
            Client.UpdateDebtor(ConnectionKey, UpdateContext, tblDebtor)
            ' Reset the tblDebtor Change Tracker
            tblDebtor.AcceptAllChanges()

        End If


    End Sub


    ''' <summary>
    ''' Forwards the extract parameters and returns the service's result object as it arrives.
    ''' </summary>
    Public Function GetDebtorExtract(dtoExtractDebtorParameters As dtoExtractPayerParameters) As Tortenix.DataObject.dtoExtactResult

        Dim Model As Tortenix.DataObject.Models.tblDebtor = Nothing

        Return Client.GetDebtorExtract(ConnectionKey, dtoExtractDebtorParameters)


    End Function

    ''' <summary>
    ''' TransId and IncludeProcessed go to the service unchanged, and the service decides which
    ''' interface rows match.
    ''' </summary>
    Public Function GetDebtorPaymentInterface(TransId As Guid, IncludeProcessed As Boolean) As List(Of Tortenix.DataObject.Models.tblDebtorPaymentInterface)

        Dim Models As New List(Of Tortenix.DataObject.Models.tblDebtorPaymentInterface)

        ' Read A Collection Of tblDebtorPaymentInterface Records
        Models = New List(Of Tortenix.DataObject.Models.tblDebtorPaymentInterface)(Client.GetDebtorPaymentInterface(ConnectionKey, TransId, IncludeProcessed))


        Return Models

    End Function

    ''' <summary>
    ''' Sends the payment interface row only when it has edits, then resets its tracker and restarts
    ''' tracking so later edits are recorded against the saved state.
    ''' </summary>
    Public Sub UpdateDebtorPaymentInterface(UpdateContext As Tortenix.DataObject.UpdateContext, tblDebtorPaymentInterface As Tortenix.DataObject.Models.tblDebtorPaymentInterface)


        ' Check for tblDebtorPaymentInterface Changes
        If tblDebtorPaymentInterface.HasChanges Then
            Client.UpdateDebtorPaymentInterface(ConnectionKey, UpdateContext, tblDebtorPaymentInterface)
            ' Reset the tblDebtorPaymentInterface Change Tracker
            tblDebtorPaymentInterface.AcceptAllChanges()
            ' After AcceptAllChanges the row is tracked again, so it can be edited and passed back
            ' here without being reloaded.
            tblDebtorPaymentInterface.StartTrackingAll()
        End If

    End Sub

    ''' <summary>
    ''' Saves a payment interface row together with its payslips and ledger allocations in one
    ''' service call. Only edited payslips and allocations are sent, but the call is always made,
    ''' even when nothing changed.
    ''' </summary>
    Public Sub UpdateDebtorPaymentInterfaceWithReceipts(UpdateContext As Tortenix.DataObject.UpdateContext, tblDebtorPaymentInterface As Tortenix.DataObject.Models.tblDebtorPaymentInterface, tblPayslipList As List(Of Tortenix.DataObject.Models.tblPayslip), tblLedgerAllocationList As List(Of Tortenix.DataObject.Models.tblLedgerAllocation))


        ' Filtering with Where and ToList builds new lists, so the caller's lists keep all their
        ' items, and the service receives only items whose HasChanges is True.
        Dim ChangedtblPayslipList = tblPayslipList.Where(Function(O) O.HasChanges).ToList
        Dim ChangedtblLedgerAllocationList = tblLedgerAllocationList.Where(Function(O) O.HasChanges).ToList
        ' If this call throws, none of the AcceptAllChanges calls below run, and every edit stays
        ' pending.
        Client.UpdateDebtorPaymentInterfaceWithReceipts(ConnectionKey, UpdateContext, tblDebtorPaymentInterface, ChangedtblPayslipList, ChangedtblLedgerAllocationList)

        ' Every item is reset, including those left out of the call, so each list starts clean
        ' with tracking active for its next edit.
        For Each tblPayslip As Tortenix.DataObject.Models.tblPayslip In tblPayslipList
            tblPayslip.AcceptAllChanges()
            tblPayslip.StartTrackingAll()
        Next

        For Each tblLedgerAllocation As Tortenix.DataObject.Models.tblLedgerAllocation In tblLedgerAllocationList
            tblLedgerAllocation.AcceptAllChanges()
            tblLedgerAllocation.StartTrackingAll()
        Next

        ' The interface row is reset last and restarted in the same way as its children.
        tblDebtorPaymentInterface.AcceptAllChanges()
        tblDebtorPaymentInterface.StartTrackingAll()

    End Sub


    ''' <summary>
    ''' Returns whatever IDs the service reports as duplicates, copied into a new List.
    ''' </summary>
    Public Function GetDuplicateDebtorIds() As List(Of Guid)
        Dim ReturnValue As List(Of Guid)

        ReturnValue = New List(Of Guid)(Client.GetDuplicateDebtorIds(ConnectionKey))

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Sends a debtor to check and gets back the contacts the service considers duplicates of it.
    ''' </summary>
    Public Function GetDebtorDuplicates(tblDebtorCheck As Tortenix.DataObject.Models.tblDebtor) As List(Of Tortenix.DataObject.Models.tblContact)
        Dim ReturnValue As List(Of Tortenix.DataObject.Models.tblContact)

        ReturnValue = New List(Of Tortenix.DataObject.Models.tblContact)(Client.GetDebtorDuplicates(ConnectionKey, tblDebtorCheck))

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Besides the two debtor IDs, the service receives the customer number from the shared current
    ''' connection rather than from this instance's ConnectionKey.
    ''' </summary>
    Public Sub MergeDebtors(UpdateContext As UpdateContext, DebtorToKeep As Guid, DebtorToMerge As Guid)
        Client.MergeDebtors(ConnectionKey, UpdateContext, Connector.ConnectorSharedData.curConnection.TortenixCustomerNo, DebtorToKeep, DebtorToMerge)
    End Sub


    ''' <summary>
    ''' Returns the message for the first check that fails, or an empty string when all checks pass,
    ''' so callers test for "" to accept the record. The checks run in order: name, then account
    ''' number, then direct debit fields. The debtor's contact must be loaded, because its fields
    ''' are read without a Nothing check.
    ''' </summary>
    Public Function ValidateDebtor(tblDebtor As Tortenix.DataObject.Models.tblDebtor, DDEnabled As Boolean) As String

        ' Validate First adn Last Name
        If tblDebtor.tblContactByDebtor.Individual = True AndAlso tblDebtor.tblContactByDebtor.FirstName.Trim = "" AndAlso tblDebtor.tblContactByDebtor.LastName.Trim = "" Then
            ' An individual fails only when both first and last names are blank after trimming, so
            ' either one alone passes, for example first name blank and last name "Smith".
            Return "Please enter the payer's name"
        End If


        ' Validate Business Name
        If tblDebtor.tblContactByDebtor.Individual = False AndAlso tblDebtor.tblContactByDebtor.ContactName.Trim = "" Then
            Return "Please enter the business name"
        End If

        ' If manual debtor account no is enabled, then ensure an a/c number has been entered
        If ParameterFinance.tblParameterFinance(ConnectionKey).ManualDebtorAccountNo = True AndAlso tblDebtor.AccountNo.Trim = "" Then
            ' The manual account number rule comes from the finance parameters read with this
            ' instance's ConnectionKey when validation runs.
            Return "Please enter the payer's account number"
        End If

        ' If Direct Debit is enabled, check the following
        '  1. Enter Direct Debit Account Name
        '  2. Enter Direct Debit Account Number
        '  3. Enter Sort Code


        ' Validate DD Account Name
        If DDEnabled = True Then

            ' These three direct debit checks run only when the caller passes DDEnabled as True,
            ' whatever the debtor's own DDEnabled value is.
            If tblDebtor.DDAccountName.Trim = "" Then
                Return "Please enter the direct debit account name"
            End If

            ' Validate DD Account No
            If tblDebtor.DDAccountNo.Trim = "" Then
                Return "Please enter the direct debit account number"
            End If

            ' Validate Sortcode
            If tblDebtor.DDSortCode.Trim = "" Then
                Return "Please enter the direct debit sortcode"
            End If


        End If

        ' An empty string means the debtor passed every check.
        Return ""

    End Function


    ''' <summary>
    ''' Returns the display name that the service builds for the given debtor ID.
    ''' </summary>
    Public Function GetDebtorName(Debtor As Guid) As String
        Return Client.GetDebtorName(ConnectionKey, Debtor)
    End Function

    ''' <summary>
    ''' Looks a debtor up by the five name and address values and starts tracking on the result, as
    ''' GetDebtor does.
    ''' </summary>
    Public Function GetDebtorByNameAddress(Title As String, FirstName As String, LastName As String, AddressLine1 As String, PostCode As String) As Tortenix.DataObject.Models.tblDebtor
        Dim Model As Tortenix.DataObject.Models.tblDebtor = Nothing

        Model = Client.GetDebtorByNameAddress(ConnectionKey, Title, FirstName, LastName, AddressLine1, PostCode)
        Model.StartTrackingAll

        Return Model
    End Function


    ''' <summary>
    ''' Looks a debtor up by account number text and starts tracking on the result.
    ''' </summary>
    Public Function GetDebtorByAccountNo(AccountNo As String) As Tortenix.DataObject.Models.tblDebtor
        Dim Model As Tortenix.DataObject.Models.tblDebtor = Nothing

        Model = Client.GetDebtorByAccountNo(ConnectionKey, AccountNo)
        Model.StartTrackingAll

        Return Model
    End Function

    ''' <summary>
    ''' Looks a debtor up by an external contact Guid and starts tracking on the result.
    ''' </summary>
    Public Function GetDebtorByZendevioID(ZendevioContactID As Guid) As Tortenix.DataObject.Models.tblDebtor
        Dim Model As Tortenix.DataObject.Models.tblDebtor = Nothing

        Model = Client.GetDebtorByZendevioID(ConnectionKey, ZendevioContactID)
        Model.StartTrackingAll()

        Return Model
    End Function

    ''' <summary>
    ''' Returns the service's result for this debtor ID without starting change tracking.
    ''' </summary>
    Public Function CheckDebtor(Debtor As Guid) As Tortenix.DataObject.Models.tblDebtor

        Dim Model As Tortenix.DataObject.Models.tblDebtor
        Model = Client.CheckDebtor(ConnectionKey, Debtor)

        Return Model

    End Function


    ''' <summary>
    ''' Changes and returns the existing debtor object, not a copy. The finance sync flag is always
    ''' set. Direct debit details are copied only when the new debtor has direct debit enabled, so
    ''' an existing mandate is never cleared by a new record that has none.
    ''' </summary>
    Public Function MergeDebtor(tblDebtorExisting As Tortenix.DataObject.Models.tblDebtor, tblDebtorNew As Tortenix.DataObject.Models.tblDebtor) As Tortenix.DataObject.Models.tblDebtor

        ' Set Dirty Flag (Lazy Method!!)
        tblDebtorExisting.RequiresFinanceSync = True

        ' If Existing Contact Does Not have DD, then merge over details
        ' Can't simply copy DD from new contact, as the ledger a/c will be disconnected to DD information (as not 1-1 table)
        If tblDebtorNew.DDEnabled = True Then
            ' Sort code, account name and account number are copied together, so the existing
            ' debtor never holds bank details from two different records.
            tblDebtorExisting.DDSortCode = tblDebtorNew.DDSortCode
            tblDebtorExisting.DDAccountName = tblDebtorNew.DDAccountName
            tblDebtorExisting.DDAccountNo = tblDebtorNew.DDAccountNo
            tblDebtorExisting.DDEnabled = True
        End If

        ' The returned object is the same instance that was passed in as tblDebtorExisting.
        Return tblDebtorExisting

    End Function


    Public Sub MergePayers(dsetProgressMaximum As [Delegate], dsetProgressValue As [Delegate], dSetStatusText As [Delegate], dProcessComplete As [Delegate])

    End Sub


    ''' <summary>
    ''' Returns the payer summaries that the service links to this pupil ID.
    ''' </summary>
    Public Function GetDebtorList(PupilID As Guid) As List(Of dtoPupilPayer)
        Dim Models As List(Of dtoPupilPayer)

        ' Read A Collection Of Enrolment Records
        Models = New List(Of dtoPupilPayer)(Client.GetDebtorList(ConnectionKey, PupilID))

        Return Models
    End Function

    ''' <summary>
    ''' Returns every debtor ID that the service reports, copied into a new List.
    ''' </summary>
    Public Function GetAllDebtorIDs() As List(Of Guid)

        Dim ReturnValue As List(Of Guid)
        ReturnValue = New List(Of Guid)(Client.GetAllDebtorIDs(ConnectionKey))
        Return ReturnValue

    End Function

    ''' <summary>
    ''' Returns the IDs of debtors that the service finds with outstanding ledger items.
    ''' </summary>
    Public Function GetDebtorIDsWithOutstandingLedgerItems() As List(Of Guid)

        Dim ReturnValue As List(Of Guid)
        ReturnValue = New List(Of Guid)(Client.GetDebtorIDsWithOutstandingLedgerItems(ConnectionKey))
        Return ReturnValue

    End Function

  
    ''' <summary>
    ''' Returns the relation DTOs that the service maps for this ID.
    ''' </summary>
    Public Function GetRelations(ID As Guid) As List(Of dtoPupilRelation)
        Dim Models As List(Of dtoPupilRelation)

        ' Read Pupil Relations Collection and map back onto dtoPupilRelation object
        Models = New List(Of dtoPupilRelation)(Client.GetRelations(ConnectionKey, ID))

        Return Models
    End Function


    ''' <summary>
    ''' Sends one phone number and address to the service, along with the list of contact IDs it
    ''' should apply to.
    ''' </summary>
    Public Sub UpdateRelations(UpdateContext As Tortenix.DataObject.UpdateContext, HomeTelNo As String, AddressLine1 As String, AddressLine2 As String, Town As String, County As String, PostCode As String, ContactIds As List(Of Guid))

        Client.UpdateRelations(ConnectionKey, UpdateContext, HomeTelNo, AddressLine1, AddressLine2, Town, County, PostCode, ContactIds)

    End Sub


    ''' <summary>
    ''' Asks the service to create letters for the given date, provision type and letter kind.
    ''' Nothing is returned.
    ''' </summary>
    Public Sub CreateLetters(LetterDate As Date, ProvisionType As Guid, SchoolLetters As Boolean)
        Client.CreateLetters(ConnectionKey, LetterDate, ProvisionType, SchoolLetters)
    End Sub

    ''' <summary>
    ''' Asks the service to create external letters for the given date.
    ''' </summary>
    Public Sub CreateExternalLetters(LetterDate As DateTime)
        Client.CreateExternalLetters(ConnectionKey, LetterDate)
    End Sub

    ''' <summary>
    ''' OnlyPupils is passed through to the service, which builds the summary.
    ''' </summary>
    Public Function GetDebtorSummary(DebtorID As System.Guid, OnlyPupils As Boolean) As dtoPayerSummary
        Dim ReturnValue As dtoPayerSummary

        ReturnValue = Client.GetDebtorSummary(ConnectionKey, DebtorID, OnlyPupils)

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns the letter dates that the service lists for the chosen letter kind.
    ''' LookupExternalDebtorsLetters does the same for external letters.
    ''' </summary>
    Public Function LookupDebtorsLetters(SchoolLetters As Boolean) As List(Of Date)

        Dim Models As List(Of Date)

        ' Read A Collection Of tblDebtorGroup Records
        Models = New List(Of Date)(Client.DebtorsLettersLK(ConnectionKey, SchoolLetters))

        Return Models

    End Function


    Public Function LookupExternalDebtorsLetters() As List(Of Date)

        Dim Models As List(Of Date)

        ' Read A Collection Of tblDebtorGroup Records
        Models = New List(Of Date)(Client.DebtorsExternalLettersLK(ConnectionKey))

        Return Models

    End Function


    ''' <summary>
    ''' This and the next two helpers fix the contact classification and pass everything else to
    ''' DebtorLookup.
    ''' </summary>
    Public Function DebtorIndividualLookup(IncludeArchive As Boolean, CompareColumnName As String, CompareValue As Object) As List(Of dtoDebtorLookup)
        Return DebtorLookup(IncludeArchive, EnumContactClassification.Individual, CompareColumnName, CompareValue)
    End Function

    Public Function DebtorOrganisationLookup(IncludeArchive As Boolean, CompareColumnName As String, CompareValue As Object) As List(Of dtoDebtorLookup)
        Return DebtorLookup(IncludeArchive, EnumContactClassification.Organisation, CompareColumnName, CompareValue)
    End Function

    Public Function DebtorSchoolLookup(IncludeArchive As Boolean, CompareColumnName As String, CompareValue As Object) As List(Of dtoDebtorLookup)
        Return DebtorLookup(IncludeArchive, EnumContactClassification.SchoolContact, CompareColumnName, CompareValue)
    End Function

    ''' <summary>
    ''' Classification is an Integer, so the enumeration values above are passed as their numbers.
    ''' The column name and value to compare are forwarded to the service unchanged.
    ''' </summary>
    Public Function DebtorLookup(IncludeArchive As Boolean, Classification As Integer, CompareColumnName As String, CompareValue As Object) As List(Of dtoDebtorLookup)

        Dim Models As List(Of dtoDebtorLookup)
        Models = New List(Of dtoDebtorLookup)(Client.DebtorLookup(ConnectionKey, IncludeArchive, Classification, CompareColumnName, CompareValue))
        Return Models
    End Function


#Region "Debtor Remissions"
    ''' <summary>
    ''' Returns all remission records for the debtor, copied into a new List.
    ''' </summary>
    Public Function GetDebtorRemissions(Debtor As Guid) As List(Of Tortenix.DataObject.Models.tblDebtorRemission)
        Dim Models As List(Of Tortenix.DataObject.Models.tblDebtorRemission)

        ' Read A Collection Of All Debtor Remissions
        Models = New List(Of Tortenix.DataObject.Models.tblDebtorRemission)(Client.GetDebtorRemissions(ConnectionKey, Debtor))

        Return Models

    End Function

    ''' <summary>
    ''' Fetches the one remission of the given type and starts tracking on it.
    ''' </summary>
    Public Function GetDebtorRemission(Debtor As Guid, RemissionType As Char) As Tortenix.DataObject.Models.tblDebtorRemission
        Dim Model As Tortenix.DataObject.Models.tblDebtorRemission = Nothing
        Model = Client.GetDebtorRemission(ConnectionKey, Debtor, RemissionType)

        Model.StartTrackingAll()

        Return Model
    End Function

    ''' <summary>
    ''' Sends the whole list to the service with no change check, so unedited remissions are sent as
    ''' well.
    ''' </summary>
    Public Sub UpdateDebtorRemissions(UpdateContext As Tortenix.DataObject.UpdateContext, DebtorRemissions As List(Of Tortenix.DataObject.Models.tblDebtorRemission))

        Client.UpdateDebtorRemissions(ConnectionKey, UpdateContext, DebtorRemissions)

    End Sub

    ''' <summary>
    ''' Merges two remission lists by type code and returns NewRemissions after changing it in
    ''' place. For each code, the merged list ends up holding at most one record, and that record
    ''' belongs to the existing debtor. Either input holding two records of the same type makes
    ''' SingleOrDefault throw.
    ''' </summary>
    Public Function MergeDebtorRemissions(ExistingRemissions As List(Of Tortenix.DataObject.Models.tblDebtorRemission), NewRemissions As List(Of Tortenix.DataObject.Models.tblDebtorRemission), ExistingDebtorID As Guid) As List(Of Tortenix.DataObject.Models.tblDebtorRemission)

        ' Only these five type codes are merged. A record with any other code stays in
        ' NewRemissions untouched.
        For Each Remission In New Char() {"S", "C", "U", "R", "G"}
            ' Each list must hold at most one record of each type, because SingleOrDefault throws
            ' on a second match.
            Dim ExistingRemission As Tortenix.DataObject.Models.tblDebtorRemission = ExistingRemissions.SingleOrDefault(Function(o) o.RemissionType = Remission)
            Dim NewRemission As Tortenix.DataObject.Models.tblDebtorRemission = NewRemissions.SingleOrDefault(Function(o) o.RemissionType = Remission)

            ' Only a new record: it is moved to the existing debtor by changing its Debtor ID.
            If ExistingRemission Is Nothing AndAlso NewRemission IsNot Nothing Then
                NewRemission.Debtor = ExistingDebtorID
            ElseIf ExistingRemission IsNot Nothing AndAlso NewRemission Is Nothing Then
                ' Only an existing record: it is added to the result so it is kept.
                NewRemissions.Add(ExistingRemission)
            ElseIf ExistingRemission IsNot Nothing AndAlso NewRemission IsNot Nothing Then
                ' Both records exist: the existing record keeps its identity but takes the new
                ' amount and date. For example, an existing "S" record at 10 and a new "S" record
                ' at 25 leave one "S" record, the existing object, at 25.
                ExistingRemission.Remission = NewRemission.Remission
                ExistingRemission.RemissionDate = NewRemission.RemissionDate
                ' The new record is swapped out for the existing one, so the list does not hold
                ' two records of the same type.
                NewRemissions.Remove(NewRemission)
                NewRemissions.Add(ExistingRemission)
            End If
        Next

        ' When neither list has a type, nothing is added for it.
        Return NewRemissions

    End Function

#End Region


    ''' <summary>
    ''' Exports the direct debit lines of a posted journal. The column layout and file format depend
    ''' on Common.CurrentCustomer.CustomerNo. Rows are first collected into a DataTable, then
    ''' written to a file chosen in a save dialog. The table is returned whether or not a file was
    ''' saved. The three progress delegates are optional, and each is called with a single argument.
    ''' </summary>
    Public Function ExportDirectDebitFile(tblJournal As Tortenix.DataObject.Models.tblJournal, Postdate As Date, ByRef dSetStatusText As [Delegate], ByRef dSetProgressValue As [Delegate], ByRef dSetProgressMaximum As [Delegate]) As DataTable


        Dim tblDebtorTable As New DataTable
        Dim RowCount As Integer

        ' Every column holds text, including amounts and dates, so the writers below emit the
        ' values exactly as they were formatted when the rows were added.
        Select Case Common.CurrentCustomer.CustomerNo

            ' The spacer columns have blank captions and always receive empty strings, so the CSV
            ' for this customer has empty fields between the data fields.
            Case 14

                With tblDebtorTable.Columns

                    .Add("DebtorName", GetType(String))
                    .Add("Spacer1", GetType(String)).Caption = ""
                    .Add("DebtorAccountNoSort", GetType(String))
                    .Add("Spacer2", GetType(String)).Caption = ""
                    .Add("DDSortCode", GetType(String))
                    .Add("DDAccountNo", GetType(String))
                    .Add("Spacer3", GetType(String)).Caption = ""
                    .Add("DDAccountName", GetType(String))
                    .Add("Spacer4", GetType(String)).Caption = ""
                    .Add("Spacer5", GetType(String)).Caption = ""
                    .Add("Spacer6", GetType(String)).Caption = ""
                    .Add("DDAmount", GetType(String))

                End With

            ' This layout has eleven columns, and the CSV writer for the same customer number
            ' writes matching header text before the first row.
            Case 2013

                With tblDebtorTable.Columns
                    .Add("CustomerAccountNo", GetType(String))
                    .Add("CustomerSiteNo", GetType(String))
                    .Add("CommencementDate", GetType(String))
                    .Add("Name", GetType(String))
                    .Add("Address", GetType(String))
                    .Add("InvoiceDescription", GetType(String))
                    .Add("InvoiceDetails", GetType(String))
                    .Add("InvoiceAmount", GetType(String))
                    .Add("VAT", GetType(String))
                    .Add("TotalIncludingVAT", GetType(String))
                    .Add("AllocationCode", GetType(String))
                End With

            ' Customers 44 and 1822 have no layout of their own, so they also use this
            ' eight-column table. Their writers below read its column names.
            Case Else
                With tblDebtorTable.Columns
                    .Add("DebtorName", GetType(String))
                    .Add("DebtorAccountNo", GetType(String))
                    .Add("DDRef", GetType(String))
                    .Add("DDSortCode", GetType(String))
                    .Add("DDAccountNo", GetType(String))
                    .Add("DDAccountName", GetType(String))
                    .Add("DDAmount", GetType(String))
                    .Add("StartDate", GetType(String))
                End With

        End Select


        ' Initialise Row Count
        RowCount = 0
        ' Rows for customer 1822 are collected here first, then sorted and added to the table
        ' after the loop.
        Dim lRalrovexDDList As New List(Of RalrovexDDItem)

        ' Loop Round All Journal Entries
        If dSetProgressMaximum IsNot Nothing Then
            ' The maximum is the total number of journal lines, and the value advances on every
            ' line, including lines that turn out not to be direct debits. The bar therefore
            ' reaches the maximum exactly at the end of the loop.
            dSetProgressMaximum.DynamicInvoke(New Object() {tblJournal.tblJournalLines.Count})
        End If

        ' The count in the status text is the position among all journal lines, for example
        ' "Writing Item (3/40)".
        For Each tblJournalLine As Tortenix.DataObject.Models.tblJournalLine In tblJournal.tblJournalLines

            ' Increment Progress
            RowCount += 1
            If dSetProgressValue IsNot Nothing Then
                dSetProgressValue.DynamicInvoke(New Object() {RowCount})
            End If

            ' Set progress Percentage completed text
            If dSetStatusText IsNot Nothing Then
                dSetStatusText.DynamicInvoke(New Object() {String.Format("Writing Item ({0}/{1})", RowCount, tblJournal.tblJournalLines.Count)})
            End If


            ' The line's AccountNo is used as the debtor's Guid. A line counts as a direct debit
            ' only if its narrative matches "DD-", then the debtor's DDRef, a hyphen, and the post
            ' date as eight digits (day, month, year). For example, with DDRef 42 it must read
            ' "DD-42-" followed by those digits.
            Dim tblDebtor As Tortenix.DataObject.Models.tblDebtor
            ' Each journal line opens and disposes its own access object, built on
            ' Common.ConnectionKey rather than this instance's key.
            Using Access As New Debtor(Common.ConnectionKey)
                tblDebtor = Access.GetDebtorWithContact(tblJournalLine.AccountNo)
            End Using


            ' For All DD Lines
            If tblJournalLine.Narrative = "DD-" & tblDebtor.DDRef.ToString & "-" & Format(Postdate, "ddMMyyyy") Then

                Dim StartDate As String

                ' A missing start date becomes an empty string. Otherwise it is formatted as a
                ' two-digit day, abbreviated month name and four-digit year. This text is used
                ' only by the default layout.
                If tblDebtor.DDStartDate Is Nothing Then
                    StartDate = ""
                Else
                    StartDate = Format(tblDebtor.DDStartDate, "dd-MMM-yyyy")
                End If

                ' Journal lines hold the debit as a negative value, so each branch negates it. For
                ' example, -25 becomes "25.00".
                Select Case Common.CurrentCustomer.CustomerNo

                    Case 14

                        Dim AccountNo As String = Trim(tblDebtor.AccountNo)
                        ' Pads the account number with leading zeros to at least six characters,
                        ' so "123" becomes "000123". Longer values are kept as they are.
                        Do While AccountNo.Length < 6
                            AccountNo = "0" & AccountNo
                        Loop

                        Dim DDAccountNo As String = Trim(tblDebtor.DDAccountNo)
                        ' The bank account number is zero-padded to at least eight characters, so
                        ' "1234567" becomes "01234567".
                        Do While DDAccountNo.Length < 8
                            DDAccountNo = "0" & DDAccountNo
                        Loop

                        ' The name joins title, first name and last name with single spaces, so a
                        ' blank title leaves a leading space. Hyphens are removed from the sort
                        ' code, so "12-34-56" becomes "123456".
                        tblDebtorTable.Rows.Add( _
                            Trim(tblDebtor.tblContactByDebtor.Title) & " " &
                            Trim(tblDebtor.tblContactByDebtor.FirstName) & " " &
                            Trim(tblDebtor.tblContactByDebtor.LastName),
                            "",
                            Trim(AccountNo),
                            "",
                            Trim(tblDebtor.DDSortCode).Replace("-", ""),
                            Trim(DDAccountNo),
                            "",
                            Trim(tblDebtor.DDAccountName),
                            "",
                            "",
                            "",
                            Format(-1 * tblJournalLine.TransValue, "0.00"))

                    ' Six-digit account padding works as for customer 14. The site number is
                    ' always "1", VAT is always "NO", and the negated amount is written both as
                    ' the invoice amount and as the total.
                    Case 2013

                        Dim AccountNo As String = Trim(tblDebtor.AccountNo)
                        Do While AccountNo.Length < 6
                            AccountNo = "0" & AccountNo
                        Loop

                        Dim DDAccountNo As String = "1"


                        tblDebtorTable.Rows.Add( _
                        Trim(AccountNo),
                        Trim(DDAccountNo),
                        Trim(tblDebtor.DDStartDate),
                        Trim(tblDebtor.tblContactByDebtor.Title) & " " & Trim(tblDebtor.tblContactByDebtor.FirstName) & " " & Trim(tblDebtor.tblContactByDebtor.LastName),
                        Trim(tblDebtor.tblContactByDebtor.Address),
                        Trim("Monthly payment to Melrozo Music School for Instrumental Tuition"),
                        Trim(tblDebtor.DDRef),
                        Trim(-1 * tblJournalLine.TransValue),
                        Trim("NO"),
                        Trim(-1 * tblJournalLine.TransValue),
                        Trim("A31520.533660.AR0180.0000"))

                    ' Values are only gathered here. They are added to the table after the loop so
                    ' the rows can be sorted first.
                    Case 1822


                        Dim RalrovexDDItem As New RalrovexDDItem
                        ' Set details for report
                        With RalrovexDDItem
                            .DebtorTitle = Trim(tblDebtor.tblContactByDebtor.Title)
                            .DebtorFirstName = Trim(tblDebtor.tblContactByDebtor.FirstName)
                            .DebtorLastName = Trim(tblDebtor.tblContactByDebtor.LastName)
                            .AccountNo = Trim(tblDebtor.AccountNo)
                            .DDRef = Trim(tblDebtor.DDRef)
                            .DDSortCode = Trim(tblDebtor.DDSortCode)
                            .DDAccountNo = Trim(tblDebtor.DDAccountNo)
                            .DDAccountName = Trim(tblDebtor.DDAccountName)
                            ' Formatting to "0.00" and converting back rounds the amount to two
                            ' decimals before it is stored as a Decimal.
                            .DDAmount = CType(Format(-1 * tblJournalLine.TransValue, "0.00"), Decimal)
                            .DDStartDate = tblDebtor.DDStartDate
                        End With

                        lRalrovexDDList.Add(RalrovexDDItem)

                    Case Else

                        ' The values are added in the same order as the default columns: name,
                        ' account number, reference, sort code, bank account number, account name,
                        ' amount and start date.
                        tblDebtorTable.Rows.Add(
                                Trim(tblDebtor.tblContactByDebtor.Title) & " " & _
                                Trim(tblDebtor.tblContactByDebtor.FirstName) & " " & _
                                Trim(tblDebtor.tblContactByDebtor.LastName),
                                Trim(tblDebtor.AccountNo),
                                Trim(tblDebtor.DDRef),
                                Trim(tblDebtor.DDSortCode),
                                Trim(tblDebtor.DDAccountNo),
                                Trim(tblDebtor.DDAccountName),
                                Format(-1 * tblJournalLine.TransValue, "0.00"),
                                StartDate)

                End Select

            End If

        Next


        ' Sort the import file in date order

        Select Case Common.CurrentCustomer.CustomerNo
            ' The collected rows are sorted by start date, then last name, then first name, and
            ' added to the eight-column default table.
            Case 1822

                ' ToList takes a snapshot of the sorted sequence before any rows are added to the
                ' table.
                For Each RalrovexDDItem As RalrovexDDItem In lRalrovexDDList.OrderBy(Function(o) o.DDStartDate).ThenBy(Function(o) o.DebtorLastName).ThenBy(Function(o) o.DebtorFirstName).ToList

                    Dim StartDate As String = ""

                    If RalrovexDDItem.DDStartDate Is Nothing Then
                        StartDate = ""
                    Else
                        StartDate = Format(RalrovexDDItem.DDStartDate, "dd-MMM-yyyy")
                    End If

                    ' The amount is formatted with "0.00" again, so these rows match the default
                    ' rows exactly.
                    tblDebtorTable.Rows.Add(
                                Trim(RalrovexDDItem.DebtorTitle) & " " &
                                Trim(RalrovexDDItem.DebtorFirstName) & " " &
                                Trim(RalrovexDDItem.DebtorLastName),
                                Trim(RalrovexDDItem.AccountNo),
                                Trim(RalrovexDDItem.DDRef),
                                Trim(RalrovexDDItem.DDSortCode),
                                Trim(RalrovexDDItem.DDAccountNo),
                                Trim(RalrovexDDItem.DDAccountName),
                                Format(RalrovexDDItem.DDAmount, "0.00"),
                                StartDate)

                Next

        End Select


        ' Export Details
        Try

            Dim SaveFileDialog As New SaveFileDialog
            ' When the shared location exists, the dialog opens in its "Export" subfolder, which
            ' is created if it is missing. Otherwise the shared location is passed to the dialog
            ' unchanged.
            Dim InitialDirectory As String = Common.curConfiguration.SharedLocation

            If IO.Directory.Exists(InitialDirectory) Then
                InitialDirectory = IO.Path.Combine(Common.curConfiguration.SharedLocation, "Export")
                If IO.Directory.Exists(InitialDirectory) = False Then IO.Directory.CreateDirectory(InitialDirectory)
            End If


            ' Each branch sets its own filter and suggested name, then leaves the Select without
            ' writing anything if the dialog is not confirmed. The table is still returned in that
            ' case.
            Select Case Common.CurrentCustomer.CustomerNo

                Case 14

                    SaveFileDialog.InitialDirectory = InitialDirectory
                    SaveFileDialog.Filter = "csv|*.csv"
                    SaveFileDialog.FileName = String.Format("DD-{0}", Format(Postdate, "yyyyMMdd"))
                    Dim Action As DialogResult = SaveFileDialog.ShowDialog()

                    ' Exit Select skips straight to Return, so a cancelled dialog creates no file.
                    If Not Action = DialogResult.OK Then Exit Select

                    ' Values are joined with bare commas and no quoting, so a comma inside a name
                    ' adds an extra field.
                    Dim F As New StreamWriter(SaveFileDialog.FileName)
                    Dim csv As New StringBuilder

                    ' Fields are written in the same order as the twelve columns, spacers
                    ' included.
                    For Each Item As DataRow In tblDebtorTable.Rows

                        csv = New StringBuilder
                        csv.Append(Item.Item("DebtorName"))
                        csv.Append(",")
                        csv.Append(Item.Item("Spacer1"))
                        csv.Append(",")
                        csv.Append(Item.Item("DebtorAccountNoSort"))
                        csv.Append(",")
                        csv.Append(Item.Item("Spacer2"))
                        csv.Append(",")
                        csv.Append(Item.Item("DDSortCode"))
                        csv.Append(",")
                        csv.Append(Item.Item("DDAccountNo"))
                        csv.Append(",")
                        csv.Append(Item.Item("Spacer3"))
                        csv.Append(",")
                        csv.Append(Item.Item("DDAccountName"))
                        csv.Append(",")
                        csv.Append(Item.Item("Spacer4"))
                        csv.Append(",")
                        csv.Append(Item.Item("Spacer5"))
                        csv.Append(",")
                        csv.Append(Item.Item("Spacer6"))
                        csv.Append(",")
                        csv.Append(Item.Item("DDAmount"))

                        F.WriteLine(csv.ToString)

                    Next

                    F.Close()


                ' Fixed-width text lines for customer 44 are written in ASCII. Only rows with a
                ' positive amount are written, and the suggested file name uses today's date
                ' rather than the post date.
                Case 44

                    'Dynamically update the file name
                    SaveFileDialog.InitialDirectory = InitialDirectory
                    SaveFileDialog.Filter = "txt|*.txt"
                    SaveFileDialog.FileName = String.Format("DD-{0}", Format(Now.Date, "yyyyMMdd"))
                    Dim Action As DialogResult = SaveFileDialog.ShowDialog()

                    If Action <> DialogResult.OK Then Exit Select

                    Using F As New StreamWriter(SaveFileDialog.FileName, False, System.Text.Encoding.ASCII)
                        F.AutoFlush = True

                        Dim csv As New StringBuilder

                        For Each Item As DataRow In tblDebtorTable.Rows

                            ' DDamount is stored as text. With Option Strict Off it is converted
                            ' to a number for this comparison and for the multiplication below.
                            ' The column lookup ignores case, so "DDamount" finds "DDAmount".
                            If Item.Item("DDamount") > 0 Then
                                csv = New StringBuilder

                                ' The sort code with its hyphens removed is followed directly by
                                ' the bank account number, with no separator.
                                csv.Append(Replace(Item.Item("DDSortCode"), "-", ""))
                                csv.Append(Item.Item("DDAccountNo"))
                                csv.Append("01720430430429287    ")
                                ' Amounts are written in pence as eleven zero-padded digits, so
                                ' "12.50" becomes "00000001250".
                                csv.Append(Format(Item.Item("DDamount") * 100, "00000000000"))  '************ Free text Reference
                                csv.Append("Jalvidex Music Sch")
                                csv.Append(Item.Item("DebtorAccountNo"))
                                csv.Append(" ")
                                csv.Append(Item.Item("DDRef"))
                                csv.Append("     ")
                                ' The account name is padded with spaces or cut to exactly 18
                                ' characters, so "AB" becomes "AB" followed by 16 spaces.
                                csv.Append(Mid(Item.Item("DDAccountName") & Space(18), 1, 18))

                                F.WriteLine(csv.ToString)
                            End If

                        Next

                        F.Flush()
                        F.Close()

                    End Using

                ' For customer 1822, a fixed-width ASCII file is written as three header records
                ' and a user header record, one detail record per positive row, a contra record,
                ' two end-of-file records and a trailer. The trailer repeats the running total and
                ' record count.
                Case 1822

                    'Dynamically update the file name
                    SaveFileDialog.InitialDirectory = InitialDirectory
                    SaveFileDialog.Filter = "txt|*.txt"
                    SaveFileDialog.FileName = String.Format("DD-{0}", Format(Now.Date, "yyyyMMdd"))
                    Dim Action As DialogResult = SaveFileDialog.ShowDialog()

                    If Action <> DialogResult.OK Then Exit Select

                    Using F As New StreamWriter(SaveFileDialog.FileName, False, System.Text.Encoding.ASCII)
                        F.AutoFlush = True

                        Dim csv As New StringBuilder

                        ' The header records are built from fixed text and padding, apart from the
                        ' dates.
                        csv.Append("VOL1")
                        csv.Append("000001")
                        csv.Append(Space(1))
                        csv.Append(Space(26))
                        csv.Append(Space(4))
                        csv.Append(Space(6))
                        csv.Append(Space(4))              '************ Free text Reference
                        csv.Append(Space(28))
                        csv.Append("1")

                        F.WriteLine(csv.ToString)

                        csv = New StringBuilder

                        csv.Append("HDR1")
                        csv.Append("A")
                        csv.Append("444271")
                        csv.Append("S")
                        csv.Append(Space(9))
                        csv.Append("000001")
                        csv.Append("0001")
                        csv.Append("0001")
                        csv.Append(Space(6))
                        csv.Append(Space(1))
                        ' Dates are written as a two-digit year followed by the three-digit day of
                        ' the year, so the 36th day becomes "036". The second date is 21 days
                        ' after today.
                        csv.Append(Format(Date.Today, "yy"))
                        csv.Append(Format(Date.Today.DayOfYear, "000"))
                        csv.Append(Space(1))
                        csv.Append(Format(Date.Today.AddDays(21), "yy"))
                        csv.Append(Format(Date.Today.AddDays(21).DayOfYear, "000"))
                        csv.Append(Space(1))
                        csv.Append("000000")
                        csv.Append(Space(20))

                        F.WriteLine(csv.ToString)

                        csv = New StringBuilder

                        ' The second header record is entirely fixed text and spaces.
                        csv.Append("HDR2")
                        csv.Append("F")
                        csv.Append("00000")
                        csv.Append("00100")
                        csv.Append(Space(35))
                        csv.Append("00")
                        csv.Append(Space(28))
                        F.WriteLine(csv.ToString)

                        csv = New StringBuilder

                        ' The user header record carries today's date in the same year and
                        ' day-of-year form.
                        csv.Append("UHL1")
                        csv.Append(Space(1))
                        csv.Append(Format(Date.Today, "yy"))
                        csv.Append(Format(Date.Today.DayOfYear, "000"))
                        csv.Append("999999")
                        csv.Append(Space(4))
                        csv.Append("00")
                        csv.Append("000000")
                        csv.Append("1")
                        csv.Append(Space(1))
                        csv.Append("DAILY")
                        csv.Append(Space(2))
                        csv.Append("000")
                        csv.Append(Space(7))
                        csv.Append(Space(7))
                        csv.Append(Space(26))

                        F.WriteLine(csv.ToString)

                        ' These constants are used only in the contra record below.
                        Const PayTo As String = "201071"
                        Const Subacct As String = "93723631"


                        ' The total and count cover only rows that are written. Both feed the
                        ' contra and trailer records.
                        Dim TotalPayment As Decimal = 0
                        Dim RecCount As Integer = 0

                        For Each Item As DataRow In tblDebtorTable.Rows

                            ' Rows with zero or negative amounts are skipped, and they do not add
                            ' to the total or the count.
                            If Item.Item("DDamount") > 0 Then

                                TotalPayment = TotalPayment + Item.Item("DDamount")

                                RecCount = RecCount + 1

                                csv = New StringBuilder

                                'Debtor Account
                                csv.Append(Mid(Replace(Item.Item("DDSortCode"), "-", "") & Space(6), 1, 6))
                                ' Both bank fields are padded or cut to fixed widths: 6 characters
                                ' for the sort code without hyphens and 8 for the account number.
                                csv.Append(Mid(Item.Item("DDAccountNo") & Space(8), 1, 8))
                                csv.Append(" ")
                                csv.Append("17")
                                csv.Append("201089")
                                csv.Append("93723631")
                                csv.Append(Space(4))
                                ' The amount is written in pence as eleven digits, the same way as
                                ' the total in the trailer.
                                csv.Append(Format(Item.Item("DDamount") * 100, "00000000000"))
                                csv.Append("MINOVEL" & Space(14))

                                ' The reference is right-aligned in five characters: "42" becomes
                                ' "   42", while a longer value keeps only its last five
                                ' characters, so "ABC123456" becomes "23456".
                                Dim strTransaction As String = Item.Item("DDRef")
                                Dim strAccountRef As String = ""

                                If strTransaction.Length < 5 Then
                                    strAccountRef = strTransaction
                                    Do While strAccountRef.Length < 5
                                        strAccountRef = " " & strAccountRef
                                    Loop
                                Else
                                    strAccountRef = strTransaction.Substring(Len(strTransaction) - 5, 5)
                                End If


                                ' The five-character reference follows a fixed description, and
                                ' the account name is then padded to 18 characters.
                                csv.Append("MUSIC LESSONS" & strAccountRef)
                                csv.Append(Mid(Item.Item("DDAccountName") & Space(18), 1, 18))

                                F.WriteLine(csv.ToString)

                            End If

                        Next

                        ' The contra record repeats PayTo and Subacct on both sides and carries
                        ' the total of all written detail records in pence.
                        csv = New StringBuilder

                        csv.Append(PayTo)
                        csv.Append(Subacct)
                        csv.Append("0")
                        csv.Append("99")
                        csv.Append(PayTo)
                        csv.Append(Subacct)
                        csv.Append(Space(4))
                        ' For example, two written rows of "10.00" and "15.50" give a TotalPayment
                        ' of 25.50, written as "00000002550".
                        csv.Append(Format(TotalPayment * 100, "00000000000"))
                        csv.Append(Space(18))
                        csv.Append("CONTRA" & Space(12))
                        csv.Append(Space(18))

                        F.WriteLine(csv.ToString)

                        csv = New StringBuilder

                        ' The end-of-file records repeat the two header records field for field,
                        ' with EOF in place of HDR.
                        csv.Append("EOF1")
                        csv.Append("A")
                        csv.Append("444271")
                        csv.Append("S")
                        csv.Append(Space(9))
                        csv.Append("000001")
                        csv.Append("0001")
                        csv.Append("0001")
                        csv.Append(Space(6))
                        csv.Append(Space(1))
                        csv.Append(Format(Date.Today, "yy"))
                        csv.Append(Format(Date.Today.DayOfYear, "000"))
                        csv.Append(Space(1))
                        csv.Append(Format(Date.Today.AddDays(21), "yy"))
                        csv.Append(Format(Date.Today.AddDays(21).DayOfYear, "000"))
                        csv.Append(Space(1))
                        csv.Append("000000")
                        csv.Append(Space(20))

                        F.WriteLine(csv.ToString)

                        csv = New StringBuilder

                        csv.Append("EOF2")
                        csv.Append("F")
                        csv.Append("00000")
                        csv.Append("00100")
                        csv.Append(Space(35))
                        csv.Append("00")
                        csv.Append(Space(28))
                        F.WriteLine(csv.ToString)

                        csv = New StringBuilder

                        ' The trailer writes the total twice, then the record count as seven
                        ' digits, so 3 rows become "0000003".
                        csv.Append("UTL1")
                        csv.Append(Format(TotalPayment * 100, "00000000000"))
                        csv.Append(Format(TotalPayment * 100, "00000000000"))
                        csv.Append(Format(RecCount, "0000000"))
                        csv.Append("0000000")
                        csv.Append(Space(36))

                        F.WriteLine(csv.ToString)

                        F.Flush()
                        F.Close()

                    End Using

                ' The file is written as quoted CSV with a header row, then converted to an .xls
                ' file, and the CSV is deleted.
                Case 2013

                    'Dynamically update the file name
                    SaveFileDialog.InitialDirectory = InitialDirectory
                    SaveFileDialog.Filter = "csv|*.csv"
                    SaveFileDialog.FileName = String.Format("DD-{0}", Format(Postdate, "yyyyMMdd"))
                    Dim Action As DialogResult = SaveFileDialog.ShowDialog()

                    If Action <> DialogResult.OK Then Exit Select

                    Dim F As New StreamWriter(SaveFileDialog.FileName)
                    Dim csv As New StringBuilder

                    Dim count As Integer = 1

                    For Each Item As DataRow In tblDebtorTable.Rows

                        csv = New StringBuilder

                        ' The header is written just before the first data row, so an empty table
                        ' produces a file with no header.
                        If count = 1 Then
                            F.WriteLine("Customer Account Number, Customer Site Number, Commencement Date, Name, Address, Description of invoice ( Summary ), Details od invoice ( Invoice narrative), Invoice Amount, VAT Yes/No, Total including VAT, Fis allocation Code")
                        End If

                        For Each SubItem In Item.ItemArray
                            ' Every value is quoted and inner quotes are doubled, so He said "hi"
                            ' becomes "He said ""hi""". Commas inside values stay within one
                            ' field.
                            csv.Append("""" & Convert.ToString(SubItem).Replace("""", """""") & """")
                            csv.Append(",")
                        Next
                        ' Removes the comma added after the last field.
                        csv.Length -= 1
                        F.WriteLine(csv.ToString)
                        count = count + 1
                    Next

                    F.Close()

                    ' The StreamWriter must be closed before this call, because the conversion
                    ' reads the file and then deletes it.
                    CsvToXls(SaveFileDialog.FileName)
                ' The default CSV writes seven of the eight columns, leaving out StartDate, with
                ' no quoting or header.
                Case Else

                    'Dynamically update the file name
                    SaveFileDialog.InitialDirectory = InitialDirectory
                    SaveFileDialog.Filter = "csv|*.csv"
                    SaveFileDialog.FileName = String.Format("DD-{0}", Format(Postdate, "yyyyMMdd"))
                    Dim Action As DialogResult = SaveFileDialog.ShowDialog()

                    If Action <> DialogResult.OK Then Exit Select

                    Dim F As New StreamWriter(SaveFileDialog.FileName)
                    Dim csv As New StringBuilder

                    For Each Item As DataRow In tblDebtorTable.Rows

                        csv = New StringBuilder
                        csv.Append(Item.Item("DebtorName"))
                        csv.Append(",")
                        csv.Append(Item.Item("DebtorAccountNo"))
                        csv.Append(",")
                        csv.Append(Item.Item("DDRef"))
                        csv.Append(",")
                        csv.Append(Item.Item("DDSortCode"))
                        csv.Append(",")
                        csv.Append(Item.Item("DDAccountNo"))
                        csv.Append(",")
                        csv.Append(Item.Item("DDAccountName"))
                        csv.Append(",")
                        csv.Append(Item.Item("DDAmount"))

                        F.WriteLine(csv.ToString)

                    Next

                    F.Close()
            End Select

            ' The table is returned for every customer branch, including when the save dialog is
            ' cancelled.
            Return tblDebtorTable

        Catch ex As Exception
            ' Throw on its own rethrows the caught exception with its original stack trace.
            Throw

        End Try


    End Function

    ''' <summary>
    ''' Rebuilds a CSV file as a one-sheet workbook with every value stored as text, saves it beside
    ''' the CSV with an .xls extension, and then deletes the CSV.
    ''' </summary>
    Private Sub CsvToXls(FileName As String)
        Dim wb As Infragistics.Documents.Excel.Workbook = New Infragistics.Documents.Excel.Workbook
        Dim sheet As Infragistics.Documents.Excel.Worksheet = wb.Worksheets.Add("Sheet1")
        ' All records are read into memory before the workbook is filled.
        Dim Lines As New List(Of String())

        ' The whole file is parsed at once, so a quoted value holding a comma or a line break
        ' stays one cell.
        Using Parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(FileName)
            Parser.SetDelimiters(",")
            Parser.HasFieldsEnclosedInQuotes = True
            Parser.TrimWhiteSpace = False
            Do While Not Parser.EndOfData

                ' Read each record into a string array
                Lines.Add(Parser.ReadFields())

            Loop

        End Using

        ' Now Loop through the string array, and add
        Dim RowCount = 0
        ' Add the data to the Excel sheet
        For Each LineCells As String() In Lines

            ' Each parsed field goes into the next cell of the current row. Row and column indexes
            ' start at zero, so the header line lands in the first row.
            Dim ColCount = 0
            For Each Value In LineCells
                sheet.Rows(RowCount).Cells(ColCount).Value = Value
                ColCount += 1
            Next
            RowCount += 1

        Next

        ' The extension of the name is replaced with ".xls".
        Dim newfilename As String = IO.Path.ChangeExtension(FileName, ".xls")
        'Save the file
        wb.Save(newfilename, Nothing)
        ' The CSV is deleted only after the save succeeds. If the save throws, the CSV remains on
        ' disk.
        File.Delete(FileName)
    End Sub

End Class
