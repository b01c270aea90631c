' Client-side wrapper for the school service that forwards each call to the typed WCF client from
' the base class, always passing the ConnectionKey given to the constructor. The read methods
' fetch a school record, optionally with its contact and debtor, or lookup rows. UpdateSchool
' sends an edited record and then marks it as accepted. MergeSchool and ValidateSchool work only
' on records already in memory, so an edit usually goes fetch, merge or edit, validate, then
' update.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Public Class School
    Inherits CoreV4.DashboardWCFClientBase(Of IDataAccess.ISchool)
    Public Delegate Sub progressEventHandler(ByVal msg As String, ByVal MaxValue As Integer, ByVal CurValue As Integer)
    Public Event progress As progressEventHandler
    Public Delegate Sub BillingErrorsEventHandler(ByVal SchoolID As Integer, ByVal msg As String, ByVal Abort As Boolean)
    Public Event BillingErrors As BillingErrorsEventHandler
    ''' <summary>
    ''' The base class receives the connection context and exposes it as ConnectionKey for every
    ''' service call below.
    ''' </summary>
    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        ' The address comes from the service name "School" in the "Education" group through the
        ' shared cloud-service helper.
        Return New System.ServiceModel.EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("School", "Education"))
    End Function
    Public Function GetSchool(School As System.Guid) As DataObject.Models.tblSchool
        Try
            GetSchool = Client.GetSchool(ConnectionKey, School)

        Catch ex As Exception
            ' The user sees the message first, then the exception is rethrown, so callers still
            ' get the failure and must handle it.
            MsgBox(ex.Message)

            Throw
        End Try
    End Function
    Public Function GetSchoolWithContactAndDebtor(School As System.Guid) As DataObject.Models.tblSchool
        Try
            GetSchoolWithContactAndDebtor = Client.GetSchoolWithContactAndDebtor(ConnectionKey, School)

        Catch ex As Exception
            MsgBox(ex.Message)
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The school is saved as one graph. A change on the school, on any of its three contacts, or
    ''' on the debtor under the school's own contact triggers one service call with the whole
    ''' object.
    ''' </summary>
    Public Sub UpdateSchool(UpdateContext As DataObject.UpdateContext, tblSchool As DataObject.Models.tblSchool)

        ' Only update if there are actually changes to save
        If tblSchool.HasChanges _
            OrElse (tblSchool.tblContactBySchoolID IsNot Nothing AndAlso tblSchool.tblContactBySchoolID.HasChanges) _
            OrElse (tblSchool.tblContactByPrimaryContactID IsNot Nothing AndAlso tblSchool.tblContactByPrimaryContactID.HasChanges) _
            OrElse (tblSchool.tblContactBySecondaryContactID IsNot Nothing AndAlso tblSchool.tblContactBySecondaryContactID.HasChanges) _
            OrElse (tblSchool.tblContactBySchoolID IsNot Nothing AndAlso tblSchool.tblContactBySchoolID.tblDebtorByDebtor IsNot Nothing AndAlso tblSchool.tblContactBySchoolID.tblDebtorByDebtor.HasChanges) Then
            ' If this call throws, AcceptAllChanges below is skipped, so the changes stay pending
            ' and a retry resends them.
            Client.UpdateSchool(ConnectionKey, UpdateContext, tblSchool)
        End If

        ' We need to accept all changes on the object, so if we save again, no change is detected
        tblSchool.AcceptAllChanges()

    End Sub
    Public Function GetSchoolExtract(ByVal dtoExtractSchoolParameters As DataObject.dtoExtractSchoolParameters) As DataObject.dtoExtactResult
        GetSchoolExtract = Client.GetSchoolExtract(ConnectionKey, dtoExtractSchoolParameters)
    End Function

    Public Function CheckSchool(School As System.Guid) As DataObject.Models.tblSchool
        CheckSchool = Client.CheckSchool(ConnectionKey, School)

    End Function

    ''' <summary>
    ''' Fills blanks in the incoming record from the stored one and returns the same tblSchoolNew
    ''' instance it was given. For example, an existing PupilCount of 420 with a new PupilCount of 0
    ''' leaves the new record with 420, while a new count of 35 is kept.
    ''' </summary>
    Public Function MergeSchool(tblSchoolExisting As DataObject.Models.tblSchool, tblSchoolNew As DataObject.Models.tblSchool)
        ' Preserve any hours allocated from metadata entry
        If tblSchoolExisting.AllocHoursPlan.HasValue AndAlso Not tblSchoolNew.AllocHoursPlan.HasValue Then
            tblSchoolNew.AllocHoursPlan = tblSchoolExisting.AllocHoursPlan
            ' AllocatedHours goes with the plan, so it is copied only when the new record has no
            ' plan of its own.
            tblSchoolNew.AllocatedHours = tblSchoolExisting.AllocatedHours
        End If

        ' Preserve any DFE No from metadata entry
        If tblSchoolExisting.DFENumber <> "" AndAlso tblSchoolNew.DFENumber = "" Then
            tblSchoolNew.DFENumber = tblSchoolExisting.DFENumber
        End If

        ' Preserve any Finanical Code
        If tblSchoolExisting.FinancialCode <> "" AndAlso tblSchoolNew.FinancialCode = "" Then
            tblSchoolNew.FinancialCode = tblSchoolExisting.FinancialCode
        End If

        ' Preserve any Pupil Count
        If tblSchoolExisting.PupilCount <> 0 AndAlso tblSchoolNew.PupilCount = 0 Then
            tblSchoolNew.PupilCount = tblSchoolExisting.PupilCount
        End If

        Return tblSchoolNew


    End Function
    Public Function GetSchoolByDFESNo(ByVal DFESNo As String) As DataObject.Models.tblSchool
        GetSchoolByDFESNo = Nothing
        GetSchoolByDFESNo = Client.GetSchoolByDFESNo(ConnectionKey, DFESNo)
    End Function

    Public Function GetSchoolName(ByVal SchoolID As System.Guid) As String
        Using oSchool = New School(ConnectionKey)
            ' The name is read from the school's own contact record.
            Return GetSchoolWithContactAndDebtor(SchoolID).tblContactBySchoolID.ContactName
        End Using

    End Function
    ''' <summary>
    ''' Returns the first failing message, checked in the order shown, or "" when the record passes.
    ''' The school's contact and its ContactName must be set. IncAllocHours makes an allocated hours
    ''' plan mandatory.
    ''' </summary>
    Public Function ValidateSchool(tblschool As DataObject.Models.tblSchool, IncAllocHours As Boolean) As String

        If tblschool.tblContactBySchoolID.ContactName.Trim = "" Then
            Return "Please enter the school's name"
        End If

        If IncAllocHours AndAlso Not tblschool.AllocHoursPlan.HasValue Then
            Return "Please select an Allocated Hours Plan"
        End If
        Return ""
    End Function
    Public Function SchoolLookup(ByVal IncludeArchive As Boolean) As List(Of DataObject.dtoSchoolLookup)
        Return SchoolLookup(Nothing, IncludeArchive, "", "")
    End Function
    Public Function SchoolLookup(ByVal SchoolType As System.Nullable(Of System.Guid), ByVal IncludeArchive As Boolean) As List(Of DataObject.dtoSchoolLookup)
        Return SchoolLookup(SchoolType, IncludeArchive, "", "")

    End Function

    ''' <summary>
    ''' Scans the non-archived lookup list for the row whose ID equals SchoolID and returns it, or
    ''' Nothing when no row matches, so archived schools are never found here.
    ''' </summary>
    Public Function SchoolLookupByID(ByVal SchoolID As System.Guid) As DataObject.dtoSchoolLookup
        ' This variable has no value at first, so the lookup is requested with no school type. It
        ' is then reused to hold each row's nullable ID.
        Dim SchoolType As System.Nullable(Of Guid)
        Dim SchoolList As List(Of DataObject.dtoSchoolLookup) = SchoolLookup(SchoolType, False)
        For Each i As DataObject.dtoSchoolLookup In SchoolList
            SchoolType = i.ID
            If SchoolType.HasValue AndAlso SchoolType = SchoolID Then Return i
        Next
        Return Nothing
    End Function
    Public Function SchoolLookup(ByVal SchoolType As System.Nullable(Of System.Guid), ByVal IncludeArchive As Boolean, ByVal CompareColumnName As String, ByVal CompareValue As Object) As List(Of DataObject.dtoSchoolLookup)
        SchoolLookup = New List(Of DataObject.dtoSchoolLookup)(Client.SchoolLK(ConnectionKey, SchoolType, IncludeArchive, CompareColumnName, CompareValue))
    End Function

    Public Function GetSchoolByName(ByVal SchoolName As String) As DataObject.Models.tblSchool
        GetSchoolByName = Nothing
        GetSchoolByName = Client.GetSchoolByName(ConnectionKey, SchoolName)
    End Function

    Public Function GetSchoolByDebtorAccountNo(ByVal AccountNo As String) As DataObject.Models.tblSchool

        GetSchoolByDebtorAccountNo = Nothing
        GetSchoolByDebtorAccountNo = Client.GetSchoolByDebtorAccountNo(ConnectionKey, AccountNo)

    End Function

    Public Function GetSchoolWithContactsByDFENumber(ByVal DFENumber As String) As DataObject.Models.tblSchool
        GetSchoolWithContactsByDFENumber = Nothing
        GetSchoolWithContactsByDFENumber = Client.GetSchoolWithContactsByDFENumber(ConnectionKey, DFENumber)
    End Function

    Public Sub ClearSLAAgreed(UpdateContext As UpdateContext)
        Client.ClearSLAAgreed(ConnectionKey, UpdateContext)
    End Sub


    Public Function TransferSchools(UpdateContext As UpdateContext, FromSchoolID As Guid, ToSchoolID As Guid) As String
        Return Client.TransferSchools(ConnectionKey, FromSchoolID, ToSchoolID)
    End Function

End Class
