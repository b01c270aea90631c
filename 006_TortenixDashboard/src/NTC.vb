' Wraps the NTC service for the dashboard: fetches and checks records by key, saves edits together
' with the attached contact, checks that a name is entered and builds a lookup list. Calls pass
' the ConnectionKey through the Client proxy at the address GetEndPoint gives for "NTC" under
' "EducationFinance". ValidateNTC reads tblContact directly, so it expects the record to carry its
' contact.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

Public Class NTC
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.INTC)

    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("NTC", "EducationFinance"))
    End Function
    Public Function GetNTC(NTC As Guid) As tblNTC
        Return Client.GetNTC(ConnectionKey, NTC)
    End Function

    Public Sub UpdateNTC(UpdateContext As UpdateContext, tblNTC As tblNTC)
        ' A change made only to the attached contact also triggers the save, because the contact
        ' tracks its own changes. A missing contact counts as unchanged, and AndAlso skips reading
        ' it.
        If tblNTC.HasChanges OrElse (tblNTC.tblContact IsNot Nothing AndAlso tblNTC.tblContact.HasChanges) Then
            Client.UpdateNTC(ConnectionKey, UpdateContext, tblNTC)

            tblNTC.AcceptAllChanges()
        End If
    End Sub

    Public Function CheckNTC(NTC As Guid) As tblNTC
        Return Me.Client.CheckNTC(Me.ConnectionKey, NTC)
    End Function

    Public Function MergeNTC(tblNTCExisting As tblNTC, tblNTCNew As tblNTC) As Object
        Return tblNTCNew
    End Function

    ''' <summary>
    ''' Which name is required depends on Individual. A non-individual needs ContactName, and an
    ''' individual needs a first or last name. For example, an individual with FirstName set and
    ''' LastName empty passes, but with both empty it fails with the same message.
    ''' </summary>
    Public Function ValidateNTC(tblNTC As tblNTC) As String
        If tblNTC.tblContact.ContactName = "" AndAlso tblNTC.tblContact.Individual = False Then Return "Please enter the Non Trade Creditor's Name"

        If tblNTC.tblContact.FirstName = "" AndAlso tblNTC.tblContact.LastName = "" AndAlso tblNTC.tblContact.Individual = True Then Return "Please enter the Non Trade Creditor's Name"

        Return ""
    End Function

    Public Function NTCLookup(IncludeArchive As Boolean) As List(Of dtoNTCLookup)

        Dim lk As DataObjectLookupBase(Of dtoNTCLookup) = Nothing

        Dim NTCLookupCache As New LookupBase(Of dtoNTCLookup)(ConnectionKey)
        ' The cache is read and saved only when isTortenixLive is False. Live sessions always
        ' fetch from the service.
        If Not Connector.ConnectorSharedData.isTortenixLive Then
            lk = NTCLookupCache.GetLookupCache("NTC")
        End If
        If lk Is Nothing Then
            lk = Me.Client.NTCLK(ConnectionKey)
            If Not Connector.ConnectorSharedData.isTortenixLive Then NTCLookupCache.SaveLookupCache(lk)
        End If
        ' Archived rows are hidden by a filter that keeps rows whose Archive value is False. The
        ' filter is added after any cache save.
        If Not IncludeArchive Then
            lk.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.UserDefined, False)
        End If
        Return lk.GetFilteredLookupList
    End Function

End Class
