' Client-side wrapper for the subject service that fetches, saves and validates subject records.
' It also builds the subject lookup list, reading the cache first and falling back to the service
' like the other lookups here.
Imports System.ServiceModel
Imports Tortenix.Connector
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess

Public Class Subject
    Inherits CoreV4.DashboardWCFClientBase(Of IDataAccess.ISubject)

    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("Subject", "Education"))
    End Function
    Public Function GetSubject(Subject As System.Guid) As DataObject.Models.tblSubject
        Try
            GetSubject = Client.GetSubject(ConnectionKey, Subject)
        Catch ex As Exception
            ' The error is shown to the user first and then rethrown, so the caller still has to
            ' handle it.
            MsgBox(ex.Message)
            Throw
        End Try
    End Function
    Public Sub UpdateSubject(UpdateContext As DataObject.UpdateContext, tblSubject As DataObject.Models.tblSubject)

        ' A record with no changes skips the call but is still marked accepted. If the call fails,
        ' the changes stay pending.
        If tblSubject.HasChanges Then
            Client.UpdateSubject(ConnectionKey, UpdateContext, tblSubject)
        End If
        ' We need to accept all changes on the object, so if we save again, no change is detected
        tblSubject.AcceptAllChanges()

    End Sub

    Public Function ValidateSubject(tblSubject As DataObject.Models.tblSubject) As String

        ' The description is trimmed, so one made only of spaces is also rejected.
        If tblSubject.SubjectDsc.Trim = "" Then
            Return "Please enter the Subject Description"
        End If

        Return ""

    End Function
    Public Function SubjectLookup(ByVal IncludeArchive As Boolean) As List(Of DataObject.dtoSubjectLookup)
        Dim SubjectList As Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoSubjectLookup) = Nothing
        Dim LookupBase As New CoreV4.LookupBase(Of DataObject.dtoSubjectLookup)(ConnectionKey)
        ' The cache key is "Subject", read only outside the live release. On a miss the service is
        ' called and the result is saved for later.
        If Not ConnectorSharedData.isTortenixLive Then SubjectList = LookupBase.GetLookupCache("Subject")
        If SubjectList Is Nothing Then
            SubjectList = Client.SubjectLK(ConnectionKey)
            If Not ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(SubjectList)
        End If
        If Not IncludeArchive Then
            SubjectList.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        End If
        SubjectLookup = SubjectList.GetFilteredLookupList
    End Function

End Class
