' Wraps the remote TaskResult service. It loads and saves single task results, validates them
' locally, asks the service to transfer from one task result to another, and builds a filtered
' lookup list. Loaded records have their changes accepted so they start clean, and saves go out
' only when HasChanges is true. The lookup comes from a local cache when the session is not live.
Option Strict On
Option Explicit On

Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.IDataAccess
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Connector

Public Class TaskResult
    Inherits DashboardWCFClientBase(Of ITaskResult)

    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("TaskResult", "Education"), New System.ServiceModel.Channels.AddressHeader() {})
    End Function

    Public Function GetTaskResult(ByVal TaskResult As Guid) As tblTaskResult
        Dim ReturnValue As tblTaskResult
        ReturnValue = Me.Client.GetTaskResult(Me.ConnectionKey, TaskResult)
        ' The service may return Nothing. This check avoids calling AcceptAllChanges on it, and
        ' Nothing is passed back to the caller.
        If ReturnValue IsNot Nothing Then
            ReturnValue.AcceptAllChanges()
        End If
        Return ReturnValue
    End Function

    Public Sub UpdateTaskResult(ByVal UpdateContext As UpdateContext, ByVal tblTaskResult As tblTaskResult)
        If tblTaskResult.HasChanges Then
            Me.Client.UpdateTaskResult(Me.ConnectionKey, UpdateContext, tblTaskResult)
            tblTaskResult.AcceptAllChanges()
        End If
    End Sub

    Public Function ValidateTaskResult(ByVal tblTaskResult As tblTaskResult) As String
        ' Checks run in order and stop at the first failure. Because of Trim, a description of
        ' only spaces, such as "  ", counts as empty and gives the description message even if the
        ' colour is also blank.
        If tblTaskResult.TaskResultDsc.Trim = "" Then
            Return "Please enter the Task Result description"
        ElseIf tblTaskResult.Colour.Trim = "" Then
            Return "Please select a colour"
        Else
            Return ""
        End If
    End Function

    Public Sub TransferTaskResult(ByVal UpdateContext As UpdateContext, ByVal TransferFrom As Guid, ByVal TransferTo As Guid)
        ' All the work is done by the service, and TransferFrom and TransferTo are passed through
        ' as given.
        Me.Client.TransferTaskResult(Me.ConnectionKey, UpdateContext, TransferFrom, TransferTo)
    End Sub


    Public Function TaskResultLookup(ByVal IncludeArchive As Boolean) As List(Of dtoTaskResultLookup)
        Return TaskResultLookup(IncludeArchive, False)
    End Function

    Public Function TaskResultLookup(ByVal IncludeArchive As Boolean, ByVal IncludeDefault As Boolean) As List(Of dtoTaskResultLookup)
        Dim oLookupData As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoTaskResultLookup) = Nothing
        Dim oLookupClass As New LookupBase(Of dtoTaskResultLookup)(Me.ConnectionKey)
        ' The local cache is read and written only when isTortenixLive is False.
        If isTortenixLive = False Then
            oLookupData = oLookupClass.GetLookupCache("TaskResult")
        End If
        If oLookupData Is Nothing Then
            oLookupData = Me.Client.TaskResultLK(Me.ConnectionKey)
            If Not isTortenixLive Then
                oLookupClass.SaveLookupCache(oLookupData)
            End If
        End If

        If Not IncludeArchive Then
            oLookupData.AddFilter("Archive", Tortenix.Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equal, False)
        End If
        ' Default rows are those whose ID is Guid.Empty. The one-argument overload passes False,
        ' so these rows are dropped unless the caller asks for them.
        If Not IncludeDefault Then
            oLookupData.AddFilter("ID", Tortenix.Manager.DataObject.DataObjectLookupRowBase.FilterOperator.NotEqual, Guid.Empty)
        End If

        Return oLookupData.GetFilteredLookupList

    End Function

End Class
