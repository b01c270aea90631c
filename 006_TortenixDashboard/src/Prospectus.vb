' Client for prospectus records: it fetches one by id or all for a contact, fetches summaries for
' a contact, and saves changes. The per-contact fetch starts tracking on every object before
' returning it, while the single fetch returns the service result as it is.
Option Explicit On
Option Strict On

Imports Tortenix.ComTortenix
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess

Public Class Prospectus

    Inherits DashboardWCFClientBase(Of IProspectus)

    Sub New(ByVal ConnectionKey As ConnectionContext)

        MyBase.New(ConnectionKey)

    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress


        Dim address As EndpointAddress = New EndpointAddress(DashboardCloudService.getEndpointAddress("Prospectus", "Education"))
        Return address
    End Function

    Public Function GetProspectu(Prospectu As System.Guid) As DataObject.Models.tblProspectu

        Dim retval As tblProspectu
        retval = Client.GetProspectu(ConnectionKey, Prospectu)

        Return retval
    End Function

    Public Sub UpdateProspectu(UpdateContext As UpdateContext, tblProspectu As tblProspectu)

        ' Sent only when changed, then accepted, so a second call with no new edits does nothing.
        If tblProspectu.HasChanges Then
            Client.UpdateProspectu(ConnectionKey, UpdateContext, tblProspectu)
            tblProspectu.AcceptAllChanges()
        End If


    End Sub

    Public Function GetProspectusByContactID(ContactID As Guid) As List(Of DataObject.Models.tblProspectu)

        Dim retval As List(Of tblProspectu) = Nothing
        retval = New List(Of tblProspectu)(Client.GetProspectusByContactID(ConnectionKey, ContactID))
        ' Starts tracking on each prospectus in the list before returning it. An empty result
        ' skips the loop and returns an empty list.
        For Each prospObject As tblProspectu In retval
            prospObject.StartTrackingAll()

        Next
        Return retval

    End Function

    Public Function GetProspectusSummaryByContactID(ContactID As Guid) As List(Of dtoProspectusSummary)

        Dim retval As List(Of dtoProspectusSummary) = Nothing

        retval = New List(Of dtoProspectusSummary)(Client.GetProspectusSummaryByContactID(ConnectionKey, ContactID))

        Return retval

    End Function

End Class
