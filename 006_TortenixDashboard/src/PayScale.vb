' Client for the pay scale service: it reads and saves single pay scales, validates the
' description locally, and builds a lookup list that is cached locally when not running against
' the live system. A save goes out only when the record reports changes, and the record is marked
' accepted after the call returns.
Option Explicit On
Option Strict On

Imports Tortenix.ComTortenix
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports Tortenix.Connector
Imports Tortenix.Manager.DataObject

Public Class PayScale

    Inherits DashboardWCFClientBase(Of IPayScale)

    Sub New(ByVal ConnectionKey As ConnectionContext)

        MyBase.New(ConnectionKey)

    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress


        Dim address As EndpointAddress = New EndpointAddress(DashboardCloudService.getEndpointAddress("PayScale", "Education"))
        Return address
    End Function

    Public Function GetPayScale(PayScale As System.Guid) As DataObject.Models.tblPayScale
        Try

            Dim retval As tblPayScale
            retval = Client.GetPayScale(ConnectionKey, PayScale)

            Return retval
        Catch ex As Exception

            ' Shows the message to the user, then rethrows with Throw, so the caller still gets
            ' the original exception and stack trace.
            MsgBox(ex.Message)
            Throw
        End Try
    End Function

    Public Sub UpdatePayScale(UpdateContext As UpdateContext, tblPayscale As tblPayScale)

        If tblPayscale.HasChanges Then

            Client.UpdatePayScale(ConnectionKey, UpdateContext, tblPayscale)
            tblPayscale.AcceptAllChanges()

        End If

    End Sub

    Public Function ValidatePayscale(tblPayscale As tblPayScale) As String

        ' Trim makes a description of only spaces fail the same way as an empty one.
        If (tblPayscale.PayScaleDsc.Trim = "") Then
            Return "Please enter the Payscale description"
        End If

        Return ""
    End Function

    Public Function PayScaleLookup(IncludeArchive As Boolean) As List(Of dtoPayScaleLookup)

        Dim tortenixlookup As DataObjectLookupBase(Of dtoPayScaleLookup) = Nothing
        Dim lookupBase As New LookupBase(Of dtoPayScaleLookup)(ConnectionKey)

        ' Outside live mode, a cached lookup under the key "PayScale" is tried first. In live mode
        ' the cache is neither read nor written, so every call goes to the service.
        If ConnectorSharedData.isTortenixLive = False Then
            tortenixlookup = lookupBase.GetLookupCache("PayScale")
        End If

        If tortenixlookup Is Nothing Then
            tortenixlookup = Client.PayScaleLK(ConnectionKey)
            If ConnectorSharedData.isTortenixLive = False Then
                lookupBase.SaveLookupCache(tortenixlookup)
            End If
        End If

        ' Archived rows are hidden by adding an Archive = False filter before the filtered list is
        ' read. With IncludeArchive True no filter is added and every row comes back.
        If IncludeArchive = False Then
            tortenixlookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equal, False)
        End If
        Return tortenixlookup.GetFilteredLookupList

    End Function

End Class
