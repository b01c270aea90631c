Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.Core
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

''' <summary>
''' Client for the pupil service; every call passes this instance's ConnectionKey.
''' </summary>
Public Class Pupil
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IPupil)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As ServiceModel.EndpointAddress
        Return New ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("Pupil", "Education"))
    End Function

    Public Function DoInternalPupilLookup(FirstName As String, LastName As String, DOB As Date, UPID As String, ds As DataSet) As DataSet
        Return Client.DoInternalPupilLookup(ConnectionKey, FirstName, LastName, DOB, UPID, ds)
    End Function

    Public Function GetPupil(Pupil As Guid) As tblPupil
        Return Client.GetPupil(ConnectionKey, Pupil)
    End Function

    Public Function GetPupilWithContact(Pupil As Guid) As tblPupil
        Return Client.GetPupilWithContact(ConnectionKey, Pupil)
    End Function

    Public Sub UpdatePupil(UpdateContext As UpdateContext, tblPupil As tblPupil)
        Client.UpdatePupil(ConnectionKey, UpdateContext, tblPupil)
    End Sub

    Public Function GetRelations(PupilID As Guid) As List(Of dtoPupilRelation)
        Return Client.GetRelations(ConnectionKey, PupilID)
    End Function

    Public Function GetPupilByNameDOB(FirstName As String, LastName As String, DOB As Date) As tblPupil
        Return Client.GetPupilByNameDOB(ConnectionKey, FirstName, LastName, DOB)
    End Function

    Public Function GetPupilByNameDOBAddress(FirstName As String, LastName As String, DOB As Date, AddressLine1 As String, PostCode As String) As tblPupil
        Return Client.GetPupilByNameDOBAddress(ConnectionKey, FirstName, LastName, DOB, AddressLine1, PostCode)
    End Function

    Public Function GetPupilByNameAddress(FirstName As String, LastName As String, AddressLine1 As String, PostCode As String) As tblPupil
        Return Client.GetPupilByNameAddress(ConnectionKey, FirstName, LastName, AddressLine1, PostCode)
    End Function

    Public Function GetPupils() As List(Of tblPupil)
        Return Client.GetPupils(ConnectionKey)
    End Function

    Public Function GetPupilByPupilNo(PupilNo As Integer) As tblPupil
        Return Client.GetPupilByPupilNo(ConnectionKey, PupilNo)
    End Function

    Public Function GetPupilByUPID(UPID As String) As tblPupil
        Return Client.GetPupilByUPID(ConnectionKey, UPID)
    End Function

    Public Function GetPupilList(DebtorID As Guid) As List(Of dtoPupilLookup)
        Return Client.GetPupilList(ConnectionKey, DebtorID)
    End Function

    Public Function PupilNameLookup(Debtor As Guid) As List(Of dtoPupilNameLookup)
        Return Client.GetPupilNameLookup(ConnectionKey, Debtor)
    End Function

    Public Function PupilLK(CacheDate As Date, IncludeArchive As Boolean, ReqLastName As String, ReqFirstName As String, ReqPostCode As String, ReqTelNo As String, MatchType As Integer) As List(Of dtoPupilLookup)
        Return Client.PupilLK(ConnectionKey, CacheDate, IncludeArchive, ReqLastName, ReqFirstName, ReqPostCode, ReqTelNo, MatchType)
    End Function

    Public Function PupilLK1() As List(Of dtoPupilLookup1)
        Return Client.PupilLK1(ConnectionKey)
    End Function

    Public Sub UpdatePupilUPN(PupilId As Guid, UPN As String)
        Client.UpdatePupilUPN(ConnectionKey, PupilId, UPN)
    End Sub

    Public Sub UpdatePupilInfo(PupilId As Guid, UPN As String, FSM As String, SEN As String, LAC As String, Ethnicity As String)
        Client.UpdatePupilInfo(ConnectionKey, PupilId, UPN, FSM, SEN, LAC, Ethnicity)
    End Sub

    Public Sub UpdatePupils(UpdateContext As UpdateContext, tblPupils As List(Of tblPupil))
        Client.UpdatePupils(ConnectionKey, UpdateContext, tblPupils)
    End Sub

    Public Sub UpdatePupilSchool(UpdateContext As UpdateContext, PupilId As Guid, SchoolId As Guid, StartDate As DateTime)
        Client.UpdatePupilSchool(ConnectionKey, UpdateContext, PupilId, SchoolId, StartDate)
    End Sub

    Public Sub UpdateRelations(UpdateContext As UpdateContext, HomeTelNo As String, AddressLine1 As String, AddressLine2 As String, Town As String, County As String, PostCode As String, ContactIds As List(Of Guid))
        Client.UpdateRelations(ConnectionKey, UpdateContext, HomeTelNo, AddressLine1, AddressLine2, Town, County, PostCode, ContactIds)
    End Sub

    Public Function GetPupilDuplicates(tblPupilCheck As tblPupil) As List(Of tblContact)
        Return Client.GetPupilDuplicates(ConnectionKey, tblPupilCheck)
    End Function

    Public Function GetDuplicatePupilIds() As List(Of Guid)
        Return Client.GetDuplicatePupilIds(ConnectionKey)
    End Function

    Public Function GetPupilSchoolByPupil(Pupil As Guid) As tblPupilSchool
        Return Client.GetPupilSchoolByPupil(ConnectionKey, Pupil)
    End Function

    Public Sub MergePupils(UpdateContext As UpdateContext, PupilToKeep As Guid, PupilToMerge As Guid)
        Client.MergePupils(ConnectionKey, UpdateContext, PupilToKeep, PupilToMerge)
    End Sub

    Public Function CheckPupil(Pupil As Guid) As tblPupil
        Return Client.CheckPupil(ConnectionKey, Pupil)
    End Function

    Public Function CheckPupilSchool(PupilId As Guid, SchoolId As Guid, checkDate As Date) As Integer
        Return Client.CheckPupilSchool(ConnectionKey, PupilId, SchoolId, checkDate)
    End Function

    Public Function GetPupilExtract(dtoExtractPupilParameters As dtoExtractPupilParameters) As dtoExtactResult
        Return Client.GetPupilExtract(ConnectionKey, dtoExtractPupilParameters)
    End Function

    Public Function GetPupilInfo() As List(Of tblPupil)
        Return Client.GetPupilInfo(ConnectionKey)
    End Function

    Public Function GetAllPupilIDs() As List(Of Guid)
        Return Client.GetAllPupilIDs(ConnectionKey)
    End Function

    Public Function GetSinglePupilLookup(PupilID As Guid) As dtoPupilLookup
        Return Client.GetSinglePupilLookup(ConnectionKey, PupilID)
    End Function

    Public Function DoInternalRedirectPupilLK(FirstName As String, LastName As String, DOB As Date, UPID As String, AddressLine1 As String, PostCode As String, ds As DataSet) As DataSet
        Return Client.DoInternalRedirectPupilLK(ConnectionKey, FirstName, LastName, DOB, UPID, AddressLine1, PostCode, ds)
    End Function

    Public Function GetPupilCourses(PupilID As Guid, FromDate As DateTime, ToDate As DateTime) As List(Of dtoPupilCourse)
        Return Client.GetPupilCourses(ConnectionKey, PupilID, FromDate, ToDate)
    End Function

    Public Function PupilLookup(IncludeArchive As Boolean, CompareColumnName As String, CompareValue As Object) As List(Of dtoPupilLookup)
        Return Client.PupilLookup(ConnectionKey, IncludeArchive, CompareColumnName, CompareValue)
    End Function

    Public Function RelationshipTypeLK() As DataObjectLookupBase(Of dtoRelationshipTypeLookup)
        Return Client.RelationshipTypeLK(ConnectionKey)
    End Function

    ''' <summary>
    ''' Outside live mode the list comes from the local cache, as the other lookups do. The
    ''' "(None)" row is added after filtering with Guid.Empty as its ID.
    ''' </summary>
    Public Function RelationshipTypeLookup(IncludeArchive As Boolean, IncludeNone As Boolean) As List(Of dtoRelationshipTypeLookup)
        Dim LookupObj As DataObjectLookupBase(Of dtoRelationshipTypeLookup) = Nothing
        Dim LookupBase As New LookupBase(Of dtoRelationshipTypeLookup)(ConnectionKey)

        If Not Connector.ConnectorSharedData.isTortenixLive Then
            LookupObj = LookupBase.GetLookupCache("RelationshipType")
        End If
        If LookupObj Is Nothing Then
            LookupObj = Client.RelationshipTypeLK(ConnectionKey)
            If Not Connector.ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(LookupObj)
        End If

        If Not IncludeArchive Then
            Call LookupObj.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equals, False)
        End If

        Dim Result As List(Of dtoRelationshipTypeLookup) = LookupObj.GetFilteredLookupList()

        If IncludeNone Then
            Dim NoneRow As New dtoRelationshipTypeLookup()
            NoneRow.ID = Guid.Empty
            NoneRow.RecordDsc = "(None)"
            Result.Add(NoneRow)
        End If

        Return Result
    End Function

    Public Sub UpdatePupilList(UpdateContext As UpdateContext, PupilList As List(Of tblPupil))
        Client.UpdatePupilList(ConnectionKey, UpdateContext, PupilList)
    End Sub

    Public Sub UpdateExternalPupils(UpdateContext As UpdateContext, ExternalPupilList As List(Of tblExternalPupil))
        Client.UpdateExternalPupils(ConnectionKey, UpdateContext, ExternalPupilList)
    End Sub

    Public Sub RemoveExternalPupils(UpdateContext As UpdateContext)
        Client.RemoveExternalPupils(ConnectionKey, UpdateContext)
    End Sub

    Public Function GetExternalPupilByUPIDList(UPIDList As List(Of String)) As List(Of tblExternalPupil)
        Return Client.GetExternalPupilByUPIDList(ConnectionKey, UPIDList)
    End Function

    Public Function GetExternalPupilIDs() As List(Of Guid)
        Return Client.GetExternalPupilIDs(ConnectionKey)
    End Function

    Public Sub SyncExternalPupilIDs(UpdateContext As UpdateContext, ProcessDate As Date, ExternalPupilIDList As List(Of Guid))
        Client.SyncExternalPupilIDs(ConnectionKey, UpdateContext, ProcessDate, ExternalPupilIDList)
    End Sub

    Public Function GetPupilReportList(PupilID As Guid) As List(Of dtoPupilReport)
        Return Client.GetPupilReportList(ConnectionKey, PupilID)
    End Function

    Public Function GetReportPupilProvisionLevelList(PupilProvision As Guid) As List(Of tblReportPupilProvisionLevel)
        Return Client.GetReportPupilProvisionLevelList(ConnectionKey, PupilProvision)
    End Function

    ''' <summary>
    ''' Returns "" when the pupil is valid, otherwise the message of the first check that fails.
    ''' EthnicGroupSelected and Adult are the record card's check boxes: the ethnic group is needed
    ''' only while its box is ticked, and only a pupil who is not an adult needs a date of birth.
    ''' Nothing names count as blank, as VB compares Nothing equal to "".
    ''' </summary>
    Public Function ValidatePupil(tblPupil As tblPupil, EthnicGroupSelected As Boolean, Adult As Boolean) As String
        If tblPupil.tblContact.FirstName = "" Then Return "Please enter the pupil's first name"
        If tblPupil.tblContact.LastName = "" Then Return "Please enter the pupil's last name"
        If EthnicGroupSelected AndAlso (Not tblPupil.EthnicGroup.HasValue OrElse tblPupil.EthnicGroup.Value = Guid.Empty) Then
            Return "Please select the pupil's ethnic group"
        End If
        If Not Adult AndAlso Not tblPupil.tblContact.DOB.HasValue Then Return "Please enter the pupil's date of birth"
        Return ""
    End Function

    ''' <summary>
    ''' Fills blank fields of the new pupil from the existing record it is merged into and returns
    ''' the new pupil, changed in place; values already set on the new record win. The pupil number
    ''' of the existing record is kept, as the merged pupil is saved over it. The contact is merged
    ''' separately (Contact.MergeContact).
    ''' </summary>
    Public Function MergeAPupil(tblPupilExisting As tblPupil, tblPupilNew As tblPupil) As tblPupil

        If tblPupilNew.PupilNo = 0 Then tblPupilNew.PupilNo = tblPupilExisting.PupilNo

        If tblPupilExisting.UPID <> "" AndAlso tblPupilNew.UPID = "" Then tblPupilNew.UPID = tblPupilExisting.UPID
        If tblPupilExisting.Gender <> "" AndAlso tblPupilNew.Gender = "" Then tblPupilNew.Gender = tblPupilExisting.Gender
        If tblPupilExisting.DietaryNeeds <> "" AndAlso tblPupilNew.DietaryNeeds = "" Then tblPupilNew.DietaryNeeds = tblPupilExisting.DietaryNeeds
        If tblPupilExisting.MedicalNotes <> "" AndAlso tblPupilNew.MedicalNotes = "" Then tblPupilNew.MedicalNotes = tblPupilExisting.MedicalNotes
        If tblPupilExisting.SEN <> "" AndAlso tblPupilNew.SEN = "" Then tblPupilNew.SEN = tblPupilExisting.SEN
        If tblPupilExisting.EmergencyContactNo <> "" AndAlso tblPupilNew.EmergencyContactNo = "" Then tblPupilNew.EmergencyContactNo = tblPupilExisting.EmergencyContactNo

        If tblPupilExisting.EthnicGroup.HasValue AndAlso Not tblPupilNew.EthnicGroup.HasValue Then tblPupilNew.EthnicGroup = tblPupilExisting.EthnicGroup
        If tblPupilNew.Funding = Guid.Empty Then tblPupilNew.Funding = tblPupilExisting.Funding

        ' Each parent comes over with its relationship type.
        If tblPupilExisting.Parent1ContactID.HasValue AndAlso Not tblPupilNew.Parent1ContactID.HasValue Then
            tblPupilNew.Parent1ContactID = tblPupilExisting.Parent1ContactID
            tblPupilNew.Parent1RelationshipType = tblPupilExisting.Parent1RelationshipType
        End If
        If tblPupilExisting.Parent2ContactID.HasValue AndAlso Not tblPupilNew.Parent2ContactID.HasValue Then
            tblPupilNew.Parent2ContactID = tblPupilExisting.Parent2ContactID
            tblPupilNew.Parent2RelationshipType = tblPupilExisting.Parent2RelationshipType
        End If

        If tblPupilExisting.ConsentDate1.HasValue AndAlso Not tblPupilNew.ConsentDate1.HasValue Then tblPupilNew.ConsentDate1 = tblPupilExisting.ConsentDate1
        If tblPupilExisting.ConsentDate2.HasValue AndAlso Not tblPupilNew.ConsentDate2.HasValue Then tblPupilNew.ConsentDate2 = tblPupilExisting.ConsentDate2
        If tblPupilExisting.ConsentDate3.HasValue AndAlso Not tblPupilNew.ConsentDate3.HasValue Then tblPupilNew.ConsentDate3 = tblPupilExisting.ConsentDate3
        If tblPupilExisting.ConsentDate4.HasValue AndAlso Not tblPupilNew.ConsentDate4.HasValue Then tblPupilNew.ConsentDate4 = tblPupilExisting.ConsentDate4

        Return tblPupilNew

    End Function

End Class
