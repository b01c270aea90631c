' Client wrapper for governor records and their related school data over the IGovernor1 contract.
' It covers meetings, governing-body composition, appointments, applications, disclosure
' documents, positions, inspections and inspection grades. Most getters copy the service result
' into a new List. Each Update method sends data with the shared ConnectionKey and an
' UpdateContext, then accepts changes locally. Only UpdateGovMeetings and UpdateGovernor check for
' changes first, while the other list updates always call the service. GovernorLookup is never
' cached. OfstedGradeLookup uses the same cache-when-not-live pattern as the reference-table
' classes.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess

Public Class Governor1
    Inherits DashboardWCFClientBase(Of IGovernor1)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("Governor1", "Education"), {})
    End Function

    Public Function GetGovMeetingsBySchoolID(SchoolID As Guid, FromDate As Date, ToDate As Date) As List(Of tblGovMeeting)

        ' Copies the service result into a fresh List so callers get a mutable List whatever
        ' collection type the contract returns. The List constructor throws if that result is
        ' Nothing.
        Return New List(Of tblGovMeeting)(Client.GetGovMeetingsBySchoolID(ConnectionKey, SchoolID, FromDate, ToDate))

    End Function
    Public Function GetGovMeetingsByGovernorID(GovernorID As Guid, FromDate As Date, ToDate As Date) As List(Of tblGovMeeting)

        Return New List(Of tblGovMeeting)(Client.GetGovMeetingsByGovernorID(ConnectionKey, GovernorID, FromDate, ToDate))

    End Function

    Public Sub UpdateGovMeetings(UpdateContext As Tortenix.DataObject.UpdateContext, tblGovMeetingList As List(Of tblGovMeeting))
        ' Only changed meetings are sent. For example, of three loaded meetings with one edited,
        ' one is saved and the other two are left untouched.
        Dim listToSave = tblGovMeetingList.Where(Function(O) O.HasChanges).ToList

        ' An empty selection skips the service call, so nothing is sent when no meeting was
        ' edited.
        If listToSave.Count > 0 Then

            Client.UpdateGovMeetings(ConnectionKey, UpdateContext, listToSave)
            ' Accepts changes on the saved subset only, which here is every meeting that had
            ' changes.
            listToSave.AcceptAllChanges()

        End If

    End Sub

    Public Function GetGovernor(GovernorID As Guid) As tblGovernor

        ' Returned as received from the service, with no tracking call here.
        Dim tblGovernor = Client.GetGovernor(ConnectionKey, GovernorID)

        Return tblGovernor

    End Function

    Public Function GetGovernorWithContact(GovernorID As Guid) As tblGovernor

        Dim tblGovernor = Client.GetGovernorWithContact(ConnectionKey, GovernorID)

        Return tblGovernor

    End Function

    Public Function GetGovComps(SchoolID As Guid) As List(Of tblGovComposition)

        Dim GovCompList As New List(Of tblGovComposition)

        GovCompList = New List(Of tblGovComposition)(Client.GetGovComps(ConnectionKey, SchoolID))

        Return GovCompList

    End Function

    Public Function GetGovPosComps(SchoolID As Guid) As List(Of tblGovPosComposition)

        Dim GovPosCompList As New List(Of tblGovPosComposition)

        GovPosCompList = New List(Of tblGovPosComposition)(Client.GetGovPosComps(ConnectionKey, SchoolID))

        Return GovPosCompList

    End Function

    Public Function GetGovApps(GovernorID As Guid) As List(Of tblGovAppointment)

        Dim GovAppList As New List(Of tblGovAppointment)

        GovAppList = New List(Of tblGovAppointment)(Client.GetGovApps(ConnectionKey, GovernorID))

        Return GovAppList

    End Function

    Public Function GetSchoolApps(SchoolID As Guid) As List(Of tblGovAppointment)

        Dim GovAppList As New List(Of tblGovAppointment)

        GovAppList = New List(Of tblGovAppointment)(Client.GetSchoolApps(ConnectionKey, SchoolID))

        Return GovAppList

    End Function


    Public Function GetGovDisclosureDocs(GovernorID As Guid) As List(Of tblGovDisclosureDoc)

        Return New List(Of tblGovDisclosureDoc)(Client.GetGovDisclosureDocs(ConnectionKey, GovernorID))

    End Function

    Public Function GetGovernorExtract(dtoExtractGovernorParameters As dtoExtractGovernorParameters) As dtoExtactResult

        Return Client.GetGovernorExtract(ConnectionKey, dtoExtractGovernorParameters)

    End Function


    Public Sub UpdateGovernor(UpdateContext As Tortenix.DataObject.UpdateContext, tblGovernor As tblGovernor)
        ' The contact is checked separately, so editing only the linked contact still triggers a
        ' save. A governor without a contact relies on its own HasChanges.
        If tblGovernor.HasChanges OrElse (tblGovernor.tblContact IsNot Nothing AndAlso tblGovernor.tblContact.HasChanges) Then

            Client.UpdateGovernor(ConnectionKey, UpdateContext, tblGovernor)
            tblGovernor.AcceptAllChanges()

        End If

    End Sub

    Public Sub UpdateGovComps(UpdateContext As Tortenix.DataObject.UpdateContext, listGovComp As List(Of tblGovComposition), listGovPosComp As List(Of tblGovPosComposition))

        ' Both composition lists go in one call and are sent even when nothing in them changed.
        ' They are accepted only if the call returns without throwing.
        Client.UpdateGovComps(ConnectionKey, UpdateContext, listGovComp, listGovPosComp)
        listGovComp.AcceptAllChanges()
        listGovPosComp.AcceptAllChanges()

    End Sub

    Public Sub UpdateGovApps(UpdateContext As Tortenix.DataObject.UpdateContext, listGovApp As List(Of tblGovAppointment))

        ' Unlike UpdateGovMeetings, the whole list is sent with no change filter.
        Client.UpdateGovApps(ConnectionKey, UpdateContext, listGovApp)
        listGovApp.AcceptAllChanges()

    End Sub

    Public Sub UpdateGovDisclosureDocs(UpdateContext As Tortenix.DataObject.UpdateContext, listGovDisclosureDocs As List(Of tblGovDisclosureDoc))

        Client.UpdateGovDisclosureDocs(ConnectionKey, UpdateContext, listGovDisclosureDocs)
        listGovDisclosureDocs.AcceptAllChanges()


    End Sub

    Public Function GovernorLookup(IncludeArchive As Boolean) As List(Of dtoGovernorLookup)

        ' Resolves to the (Boolean, String, Object) overload, which in turn calls the
        ' four-argument form with a Nothing SchoolID, so no school restriction is applied.
        Return GovernorLookup(IncludeArchive, "", "")

    End Function

    Public Function GovernorLookup(IncludeArchive As Boolean, SchoolID As Nullable(Of Guid)) As List(Of dtoGovernorLookup)

        ' Empty column name and value are passed when only a school is given.
        Return GovernorLookup(IncludeArchive, SchoolID, "", "")

    End Function

    Public Function GovernorLookup(IncludeArchive As Boolean, CompareColumnName As String, CompareValue As Object) As List(Of dtoGovernorLookup)

        Return GovernorLookup(IncludeArchive, Nothing, CompareColumnName, CompareValue)

    End Function

    Public Function GovernorLookup(IncludeArchive As Boolean, SchoolID As Nullable(Of Guid), CompareColumnName As String, CompareValue As Object) As List(Of dtoGovernorLookup)

        ' Every call goes to the service with no cache, so results reflect current data each time.
        Dim lookupList As Manager.DataObject.DataObjectLookupBase(Of dtoGovernorLookup) = Client.GovernorLookup(ConnectionKey, SchoolID, CompareColumnName, CompareValue)

        If Not IncludeArchive Then
            ' The Archive filter is applied on the client after the rows arrive, so archived
            ' governors are still transferred.
            lookupList.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equals, False)
        End If

        Return lookupList.GetFilteredLookupList

    End Function

    Public Function GetGovApplications(GovernorID As Guid) As List(Of tblGovApplication)

        Dim GovAppList As New List(Of tblGovApplication)

        GovAppList = New List(Of tblGovApplication)(Client.GetGovApplications(ConnectionKey, GovernorID))

        Return GovAppList

    End Function

    Public Sub UpdateGovApplications(UpdateContext As Tortenix.DataObject.UpdateContext, listGovApplications As List(Of tblGovApplication))

        Client.UpdateGovApplications(ConnectionKey, UpdateContext, listGovApplications)
        listGovApplications.AcceptAllChanges

    End Sub

    Public Function GetSchoolPositions(SchoolID As Guid) As List(Of dtoGovPosition)

        Return New List(Of dtoGovPosition)(Client.GetSchoolPositions(ConnectionKey, SchoolID))

    End Function

    Public Function OfstedGradeLookup(IncludeArchive As Boolean) As List(Of dtoOfstedGradeLookup)

        'THE STOP NAME KEY RELATES TO THE CACHE NAME
        Dim cacheName As String = "OfstedGrade"

        Dim LookupData As Manager.DataObject.DataObjectLookupBase(Of dtoOfstedGradeLookup) = Nothing

        Dim Cache As New LookupBase(Of dtoOfstedGradeLookup)(ConnectionKey)

        ' Follows the same pattern as the reference-table lookups. The cache is consulted only
        ' outside live mode, and "OfstedGrade" is the key.
        If Not Connector.ConnectorSharedData.isTortenixLive Then LookupData = Cache.GetLookupCache(cacheName)

        If LookupData Is Nothing Then

            ' Reached when there is no cache entry or when running live.
            LookupData = Client.OfstedGradeLK(ConnectionKey)

            If Not Connector.ConnectorSharedData.isTortenixLive Then Cache.SaveLookupCache(LookupData)

        End If

        If Not IncludeArchive Then
            LookupData.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equals, False)
        End If

        Return LookupData.GetFilteredLookupList

    End Function

    Public Function GetOfstedInspections(SchoolID As Guid) As List(Of tblOfstedInspection)

        Dim OfstedInspectionsList As New List(Of tblOfstedInspection)

        OfstedInspectionsList = New List(Of tblOfstedInspection)(Client.GetOfstedInspections(ConnectionKey, SchoolID))

        Return OfstedInspectionsList

    End Function

    Public Sub UpdateOfstedInspections(UpdateContext As Tortenix.DataObject.UpdateContext, listOfstedInspections As List(Of tblOfstedInspection))

        Client.UpdateOfstedInspections(ConnectionKey, UpdateContext, listOfstedInspections)
        listOfstedInspections.AcceptAllChanges

    End Sub

    Public Function GetOfstedGrade(OfstedGrade As Guid) As tblOfstedGrade

        Dim tblOfstedGrade As tblOfstedGrade = Client.GetOfstedGrade(ConnectionKey, OfstedGrade)

        Return tblOfstedGrade

    End Function

    Public Function ValidateOfstedGrade(tblOfstedGrade As tblOfstedGrade) As String

        ' Uses the same empty-string rule as the other validators. Nothing or "" returns the
        ' message, and any other text returns "".
        If tblOfstedGrade.OfstedGradeDsc = "" Then
            Return "Please enter the Ofsted Grade description"
        Else
            Return ""
        End If
    End Function

    Public Sub UpdateOfstedGrade(UpdateContext As Tortenix.DataObject.UpdateContext, tblOfstedGrade As tblOfstedGrade)

        ' Sent with no HasChanges check, so an unchanged grade still makes a service call.
        Client.UpdateOfstedGrade(ConnectionKey, UpdateContext, tblOfstedGrade)
        tblOfstedGrade.AcceptAllChanges()

    End Sub

End Class
