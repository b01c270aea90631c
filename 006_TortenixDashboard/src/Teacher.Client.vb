' Wraps the remote Teacher service for the dashboard, covering teacher records, name lookups,
' extracts, timesheet diary entries, payments, travel, lookup lists and a run of pay-claim
' operations. Most methods forward to the service channel with the stored ConnectionKey and copy
' any returned sequence into a new list. The timesheet and payment reads start change tracking,
' and UpdateTeacher and UpdateTimesheetEntries send data only when tracking shows changes, then
' accept them. MergeTeacher and ValidateTeacher work locally, the latter also reading an education
' parameter. GetTeacherName reads through a separate Contact client that it disposes after use.
Option Strict On
Option Explicit On

Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.IDataAccess
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Connector

Public Class Teacher
    Inherits DashboardWCFClientBase(Of ITeacher)

    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("Teacher", "Education"), New System.ServiceModel.Channels.AddressHeader() {})
    End Function

    Public Function GetTeacher(ByVal Teacher As Guid) As tblTeacher
        Dim ReturnValue As tblTeacher = Nothing
        ReturnValue = Me.Client.GetTeacher(Me.ConnectionKey, Teacher)

        Return ReturnValue
    End Function

    Public Sub UpdateTeacher(ByVal UpdateContext As UpdateContext, ByVal tblTeacher As tblTeacher)
        ' A teacher counts as changed if either the teacher row or its attached contact has
        ' changes. The contact test is skipped when there is no contact, and nothing is sent when
        ' neither has changed.
        If tblTeacher.HasChanges OrElse (Not tblTeacher.tblContact Is Nothing AndAlso tblTeacher.tblContact.HasChanges) Then
            Me.Client.UpdateTeacher(Me.ConnectionKey, UpdateContext, tblTeacher)
            tblTeacher.AcceptAllChanges()
        End If
    End Sub


    Public Function GetTeacherByName(ByVal Title As String, ByVal FirstName As String, ByVal LastName As String) As tblTeacher
        Dim ReturnValue As tblTeacher = Nothing
        ReturnValue = Me.Client.GetTeacherByName(Me.ConnectionKey, Title, FirstName, LastName)

        Return ReturnValue
    End Function

    Public Function GetTeacherExtract(ByVal dtoExtractTeacherParameters As dtoExtractTeacherParameters) As dtoExtactResult
        Dim ReturnValue As dtoExtactResult
        ReturnValue = Me.Client.GetTeacherExtract(Me.ConnectionKey, dtoExtractTeacherParameters)
        Return ReturnValue
    End Function

    Public Function CheckTeacher(ByVal Teacher As Guid) As tblTeacher
        Dim ReturnValue As tblTeacher
        ReturnValue = Me.Client.CheckTeacher(Me.ConnectionKey, Teacher)
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Fills blanks in the new record from the existing one and never overwrites a value the new
    ''' record already has. A date is filled only when the new one has no value, and a string only
    ''' when the new one equals "" (Nothing also counts under VB comparison). For example, an
    ''' existing NINumber "X1" and a new "" gives "X1", while a new "Y2" stays "Y2". The new record
    ''' is changed in place and also returned.
    ''' </summary>
    Public Function MergeTeacher(ByVal tblTeacherExisting As tblTeacher, ByVal tblTeacherNew As tblTeacher) As Object

        If tblTeacherExisting.DateStarted.HasValue AndAlso Not tblTeacherNew.DateStarted.HasValue Then
            tblTeacherNew.DateStarted = tblTeacherExisting.DateStarted
        End If

        If tblTeacherExisting.DateFinished.HasValue AndAlso Not tblTeacherNew.DateFinished.HasValue Then
            tblTeacherNew.DateFinished = tblTeacherExisting.DateFinished
        End If

        If tblTeacherExisting.BankAccountName <> "" AndAlso tblTeacherNew.BankAccountName = "" Then
            tblTeacherNew.BankAccountName = tblTeacherExisting.BankAccountName
        End If

        If tblTeacherExisting.BankAccountNo <> "" AndAlso tblTeacherNew.BankAccountNo = "" Then
            tblTeacherNew.BankAccountNo = tblTeacherExisting.BankAccountNo
        End If

        If tblTeacherExisting.BankAccountSortCode <> "" AndAlso tblTeacherNew.BankAccountSortCode = "" Then
            tblTeacherNew.BankAccountSortCode = tblTeacherExisting.BankAccountSortCode
        End If

        If tblTeacherExisting.NINumber <> "" AndAlso tblTeacherNew.NINumber = "" Then
            tblTeacherNew.NINumber = tblTeacherExisting.NINumber
        End If

        If tblTeacherExisting.BackPayCode <> "" AndAlso tblTeacherNew.BackPayCode = "" Then
            tblTeacherNew.BackPayCode = tblTeacherExisting.BackPayCode
        End If

        If tblTeacherExisting.ExpensesCode <> "" AndAlso tblTeacherNew.ExpensesCode = "" Then
            tblTeacherNew.ExpensesCode = tblTeacherExisting.ExpensesCode
        End If

        If tblTeacherExisting.SickPayCode <> "" AndAlso tblTeacherNew.SickPayCode = "" Then
            tblTeacherNew.SickPayCode = tblTeacherExisting.SickPayCode
        End If

        If tblTeacherExisting.StdPayCode <> "" AndAlso tblTeacherNew.StdPayCode = "" Then
            tblTeacherNew.StdPayCode = tblTeacherExisting.StdPayCode
        End If

        If tblTeacherExisting.DfEENo <> "" AndAlso tblTeacherNew.DfEENo = "" Then
            tblTeacherNew.DfEENo = tblTeacherExisting.DfEENo
        End If

        If tblTeacherExisting.PayReference <> "" AndAlso tblTeacherNew.PayReference = "" Then
            tblTeacherNew.PayReference = tblTeacherExisting.PayReference
        End If

        ' The contact fields are merged the same way through each record's tblContact, so both
        ' records need a contact or these lines throw.
        If tblTeacherExisting.tblContact.DBSCheck.HasValue AndAlso Not tblTeacherNew.tblContact.DBSCheck.HasValue Then
            tblTeacherNew.tblContact.DBSCheck = tblTeacherExisting.tblContact.DBSCheck
        End If

        If tblTeacherExisting.tblContact.DBSCheckSubmit.HasValue AndAlso Not tblTeacherNew.tblContact.DBSCheckSubmit.HasValue Then
            tblTeacherNew.tblContact.DBSCheckSubmit = tblTeacherExisting.tblContact.DBSCheckSubmit
        End If

        If tblTeacherExisting.tblContact.DBSCheckRef <> "" AndAlso tblTeacherNew.tblContact.DBSCheckRef = "" Then
            tblTeacherNew.tblContact.DBSCheckRef = tblTeacherExisting.tblContact.DBSCheckRef
        End If

        If tblTeacherExisting.TravelBase <> "" AndAlso tblTeacherNew.TravelBase = "" Then
            tblTeacherNew.TravelBase = tblTeacherExisting.TravelBase
        End If

        Return tblTeacherNew

    End Function

    Public Function GetTimesheetEntries(ByVal TeacherID As Guid, ByVal WeekStart As Date) As List(Of dtoDiaryUser)
        Dim ReturnValue As New List(Of dtoDiaryUser)(Me.Client.GetTimesheetEntries(Me.ConnectionKey, TeacherID, WeekStart))
        ' Tracking is started on each entry's tblDiaryUser rather than on the entry itself, so
        ' later edits to those rows can be detected.
        For Each Entry As dtoDiaryUser In ReturnValue
            Entry.tblDiaryUser.StartTrackingAll()
        Next
        Return ReturnValue
    End Function

    Public Sub UpdateTimesheetEntries(ByVal UpdateContext As UpdateContext, ByVal tblDiaryVenueList As List(Of tblDiaryVenue))
        ' get a list of changed diary venue entries
        Dim tblDiaryVenueUpdateList As List(Of tblDiaryVenue) = (From O In tblDiaryVenueList Where O.HasChanges).ToList
        ' Only changed entries go to the service, but AcceptAllChanges is applied to the whole
        ' list, which clears the flags on unchanged entries too. An empty or unchanged list makes
        ' no call.
        If tblDiaryVenueUpdateList.Count > 0 Then
            Me.Client.UpdateTimesheetDiaryVenueEntries(Me.ConnectionKey, UpdateContext, tblDiaryVenueUpdateList)
            tblDiaryVenueList.AcceptAllChanges()
        End If
    End Sub

    Public Function GetTeacherPayClaimExport(ByVal ClaimProcessedDate As Date, ByVal CustomerNo As Integer) As List(Of dtoTeacherPaymentExtract)
        Return New List(Of dtoTeacherPaymentExtract)(Me.Client.GetTeacherPayClaimExport(Me.ConnectionKey, ClaimProcessedDate, CustomerNo))
    End Function

    Public Function GetTeacherPayClaimDates() As DataTable
        Dim ds As DataSet = Me.Client.GetTeacherPayClaimDates(Me.ConnectionKey)
        ' The service returns a DataSet, and only its first table is handed back.
        Dim Table As DataTable = ds.Tables(0)
        Return Table
    End Function
    Public Function GetTeacherPayClaimProcessedDates() As DataTable
        Dim ds As DataSet = Me.Client.GetTeacherPayClaimProcessedDates(Me.ConnectionKey)
        Dim Table As DataTable = ds.Tables(0)
        Return Table
    End Function


    ''' <summary>
    ''' Gets what is to be processed
    ''' </summary>
    Public Function GetTeacherPayments(ByVal TeacherID As Guid) As List(Of tblTeacherPayment)
        ' get dataset
        Dim listTeacherPayment As New List(Of tblTeacherPayment)
        ' The list created above is replaced by a copy of the service result. Tracking then starts
        ' so that edits made afterwards are recorded.
        listTeacherPayment = New List(Of tblTeacherPayment)(Me.Client.GetTeacherPayments(Me.ConnectionKey, TeacherID))
        listTeacherPayment.StartTrackingAll()
        Return listTeacherPayment
    End Function

    Public Sub UpdateTeacherPayments(ByVal UpdateContext As UpdateContext, ByVal listTeacherPayment As List(Of tblTeacherPayment))
        ' Unlike the other saves, the whole list is sent with no HasChanges check, and no changes
        ' are accepted afterwards.
        Me.Client.UpdateTeacherPayments(Me.ConnectionKey, UpdateContext, listTeacherPayment)
    End Sub


    Public Function GetTeacherName(ByVal TeacherID As Guid) As String
        Dim Contact As New tblContact
        ' The teacher ID is used as the contact key, and the Using block disposes the Contact
        ' client once the record is read.
        Using clsContact As New Contact(ConnectionKey)
            Contact = clsContact.GetContact(TeacherID)
        End Using
        ' Parts are joined with single spaces, so Title "Mr", FirstName "A" and LastName "B" give
        ' "Mr A B". An empty title leaves a leading space.
        Return String.Format("{0} {1} {2}", Contact.Title, Contact.FirstName, Contact.LastName)
    End Function

    Public Sub UpdateTeacherActivities(ByVal Updatecontext As UpdateContext, ByVal ReplaceActivities As Boolean)
        Me.Client.UpdateTeacherActivities(Me.ConnectionKey, Updatecontext, ReplaceActivities)
    End Sub

    Public Function GetTeacherTravel(ByVal TeacherID As Guid, ByVal FromDate As Date, ByVal ToDate As Date) As List(Of dtoTeacherTravelRequest)
        Return New List(Of dtoTeacherTravelRequest)(Me.Client.GetTeacherTravel(Me.ConnectionKey, TeacherID, FromDate, ToDate))
    End Function

    Public Function ValidateTeacher(ByVal tblTeacher As tblTeacher, ByVal EmploymentStatus As Integer, ByVal IncLineManager As Boolean) As String
        ' Checks run in order, and the message for the first failure is returned. The name check
        ' passes when either the first or the last name is non-empty.
        If tblTeacher.tblContact.FirstName = "" And tblTeacher.tblContact.LastName = "" Then
            Return "Please enter the Teacher's name"
        Else
            ' A single qualification whose description is blank after trimming fails the whole
            ' record.
            For Each Qualification As tblTeacherQualification In tblTeacher.tblTeacherQualifications
                If Qualification.QualificationDsc.Trim = "" Then
                    Return "One or more qualifications doesn't have a description, please enter a description for all qualificaitons."
                End If
            Next
            Dim NoFromTo As Boolean = False
            ' An activity passes when it has a FromAssessment or a ToAssessment, and only one with
            ' neither sets NoFromTo. For example, of three activities, one with only a
            ' ToAssessment passes, but one with neither triggers the assessment message.
            For Each entry As tblTeacherActivity In tblTeacher.tblTeacherActivities
                If entry.FromAssessment.HasValue Or entry.ToAssessment.HasValue Then

                Else
                    NoFromTo = True
                End If
            Next
            If NoFromTo Then
                Return "Please select a from/to assessment for each Teacher Activity"
            End If

            ' Employment status 1= Contract Staff
            If ParameterEducation.tblParameterEducation(Me.ConnectionKey).UseTeacherContracts Then
                If EmploymentStatus = 1 Then
                    If Not tblTeacher.TeacherContract.HasValue Then
                        Return "Please select a Contract"
                    End If
                End If
            End If
            ' A line manager is required only when the caller asks for it through IncLineManager.
            If IncLineManager Then
                If Not tblTeacher.LineManager.HasValue Then
                    Return "Please select the Line Manager"
                End If
            End If


            Return ""
        End If
    End Function

    Public Function TeacherLookup(ByVal IncludeArchive As Boolean) As List(Of dtoTeacherLookup)
        ' The one-argument and ContractStaff overloads pass False for IncludeUnspecified. Where no
        ' contract basis is given, -1 is passed, which turns that filter off.
        Return TeacherLookup(False, -1, IncludeArchive)
    End Function

    Public Function TeacherLookup(ByVal ContractStaff As Short, ByVal IncludeArchive As Boolean) As List(Of dtoTeacherLookup)
        Return TeacherLookup(False, ContractStaff, IncludeArchive)
    End Function

    Public Function TeacherLookup(ByVal IncludeUnspecified As Boolean, ByVal IncludeArchive As Boolean) As List(Of dtoTeacherLookup)
        Return TeacherLookup(IncludeUnspecified, -1, IncludeArchive)
    End Function

    Public Function TeacherLookup(ByVal IncludeUnspecified As Boolean, ByVal ContractBasis As Short, ByVal IncludeArchive As Boolean) As List(Of dtoTeacherLookup)
        Dim oLookupData As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoTeacherLookup) = Nothing
        Dim oLookupClass As New LookupBase(Of dtoTeacherLookup)(Me.ConnectionKey)
        ' As in the other lookups, the local cache is read and saved only when isTortenixLive is
        ' False. Otherwise the list always comes from the service.
        If isTortenixLive = False Then
            oLookupData = oLookupClass.GetLookupCache("Teacher")
        End If
        If oLookupData Is Nothing Then
            oLookupData = Me.Client.TeacherLK(Me.ConnectionKey)
            If Not isTortenixLive Then
                oLookupClass.SaveLookupCache(oLookupData)
            End If
        End If

        ' A ContractBasis of -1 means no filter. Any other value keeps only rows whose
        ' ContractBasis equals it, compared as an Integer.
        If ContractBasis <> -1 Then
            oLookupData.AddFilter("ContractBasis", Tortenix.Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equal, CInt(ContractBasis))
        End If
        ' Excluding archive keeps rows that are not archived and whose DateFinished is at or after
        ' the current time, so a teacher who finished yesterday is dropped.
        If IncludeArchive = False Then
            oLookupData.AddFilter("Archive", Tortenix.Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equal, False)
            oLookupData.AddFilter("DateFinished", Tortenix.Manager.DataObject.DataObjectLookupRowBase.FilterOperator.GreaterThanOrEqual, Now())
        End If
        Return oLookupData.GetFilteredLookupList

    End Function

    Public Function TeacherLineManagerLK(ByVal IncludeArchive As Boolean) As List(Of dtoTeacherLookup)
        Dim ReturnValue As List(Of dtoTeacherLookup) = Nothing
        ' This list is fetched from the service on every call with no cache, and the archive
        ' filter is applied in memory with LINQ.
        ReturnValue = New List(Of dtoTeacherLookup)(Me.Client.TeacherLineManagerLK(Me.ConnectionKey))
        If Not IncludeArchive Then
            ReturnValue = (From R In ReturnValue Where R.Archive = False).ToList
        End If
        Return ReturnValue
    End Function

    Public Function GetTeacherContractedMinsToDate(ByVal TeacherID As Guid, ByVal ToDate As Date) As Guid
        Dim ReturnValue As Guid

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Process pay claims
    ''' </summary>
    Public Function ProcessPayClaimsCheck(ByVal ToDate As Date) As List(Of dtoTeacherPayClaimIssues)
        ' The service's check result for claims up to ToDate is copied into a new list.
        Return New List(Of dtoTeacherPayClaimIssues)(Me.Client.ProcessPayClaimsCheck(Me.ConnectionKey, ToDate))
    End Function
    Public Sub DeletePayClaims()
        Me.Client.DeletePayClaims(Me.ConnectionKey)
    End Sub

    ''' <summary>
    ''' Each of these pay-claim methods makes one service call with the stored ConnectionKey and
    ''' passes ToDate and the PreList flag through unchanged. Any processing happens in the service.
    ''' </summary>
    Public Sub CheckAndProcessOldPayClaims(ToDate As Date, PreList As Boolean)
        Me.Client.CheckAndProcessOldPayClaims(Me.ConnectionKey, ToDate, PreList)
    End Sub

    Public Sub GetAndProcessDiaryPayClaims(ToDate As Date, PreList As Boolean)
        Me.Client.GetAndProcessDiaryPayClaims(Me.ConnectionKey, ToDate, PreList)
    End Sub

    Public Sub GetAndProcessEventPayClaims(ToDate As Date, PreList As Boolean)
        Me.Client.GetAndProcessEventPayClaims(Me.ConnectionKey, ToDate, PreList)
    End Sub
    Public Sub GetAndProcessAdditonalPayments(ToDate As Date, PreList As Boolean)
        Me.Client.GetAndProcessAdditionalPayments(Me.ConnectionKey, ToDate, PreList)
    End Sub

    Public Function CheckPrepareClaimsEntries(ToDate As Date) As Object
        ' The service result is returned as Object, with no conversion here.
        Return Me.Client.CheckPrepareClaimsEntries(Me.ConnectionKey, ToDate)
    End Function

    Public Sub UpdateTeacherPayClaims(ToDate As Date, PreList As Boolean)
        Me.Client.UpdateTeacherPayClaims(Me.ConnectionKey, ToDate, PreList)
    End Sub

    Public Sub ProcessContractedTeacherClaims(ByVal FunctionLog As Integer, ByVal fromDate As Date, ByVal ToDate As Date, ByVal PreList As Boolean)
    End Sub

End Class
