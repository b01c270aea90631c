' Client for report disciplines. It reads a discipline with tracking started, returns its
' description alone, validates the description, and writes the discipline back only when it has
' changes. DisciplineLookup looks in the local cache first when not live, otherwise asks the
' service, then adds an Archive filter unless archived rows are wanted.
Imports System.ServiceModel

Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports dlkr = Tortenix.Manager.DataObject.DataObjectLookupRowBase

Public Class ReportDiscipline
    Inherits DashboardWCFClientBase(Of IReportDiscipline)

#Region " Construction / Destruction "

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

#End Region

#Region " Service Endpointaddress "

    Protected Overrides Function GetEndPoint() As EndpointAddress

        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ReportDiscipline", "Education"))

    End Function

#End Region

#Region " Service Calls - Read "


    Public Function GetDisciplineDsc(Discipline As Guid) As String

        ' Goes through GetDiscipline, so this costs a full service call and starts tracking just
        ' to read DisciplineDsc.
        Return Me.GetDiscipline(Discipline).DisciplineDsc

    End Function

    Public Function GetDiscipline(Discipline As Guid) As tblReportDiscipline

        Dim Result As tblReportDiscipline = Me.Client.GetDiscipline(Me.ConnectionKey, Discipline)
        ' Tracking starts on the fetched record before it is returned, ahead of the caller's
        ' edits.
        Result.StartTrackingAll

        Return Result

    End Function

#End Region

#Region " Service Calls - Validate / Update "

    ''' <summary>
    ''' Returns the description message when DisciplineDsc is empty or Nothing, otherwise an empty
    ''' string.
    ''' </summary>
    Public Function ValidateDiscipline(tblReportDiscipline As tblReportDiscipline) As String

        ' Validation?
        If tblReportDiscipline.DisciplineDsc = "" Then
            Return "Please enter the Discipline description"
        End If

        Return ""

    End Function

    Public Sub UpdateDiscipline(UpdateContext As UpdateContext,
                                    tblReportDiscipline As tblReportDiscipline)

        ' An unchanged discipline makes no service call. Changes are accepted only after
        ' UpdateDiscipline returns, so a failed save keeps them pending.
        If tblReportDiscipline.HasChanges Then

            Me.Client.UpdateDiscipline(Me.ConnectionKey, UpdateContext, tblReportDiscipline)
            tblReportDiscipline.AcceptAllChanges()

        End If

    End Sub

#End Region


    ''' <summary>
    ''' Query to return all the data as a lookup
    ''' </summary>
    Public Function DisciplineLookup(IncludeArchive As Boolean) As List(Of dtoReportDisciplineLookup)

        Dim lk As Manager.DataObject.DataObjectLookupBase(Of dtoReportDisciplineLookup) = Nothing

        Dim L As New LookupBase(Of dtoReportDisciplineLookup)(ConnectionKey)
        ' In live mode this read is skipped, so lk stays Nothing and DisciplineLK is always
        ' called.
        If Connector.ConnectorSharedData.isTortenixLive = False Then lk = L.GetLookupCache("ReportDiscipline")

        If lk Is Nothing Then
            lk = Me.Client.DisciplineLK(Me.ConnectionKey)
            ' The freshly fetched lookup is cached under the same conditions it was read, so the
            ' next non-live call can skip the service.
            If Connector.ConnectorSharedData.isTortenixLive = False Then L.SaveLookupCache(lk)
        End If

        If IncludeArchive = False Then
            ' When IncludeArchive is False, rows with Archive True are excluded. Passing True
            ' returns every row.
            lk.AddFilter("Archive", dlkr.FilterOperator.Equals, False)
        End If

        Dim Result = lk.GetFilteredLookupList

        Return Result

    End Function

End Class
