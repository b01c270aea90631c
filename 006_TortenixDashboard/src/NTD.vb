' Wraps a dashboard WCF service for NTD records: fetching, checking and saving a record,
' validating its contact name, and building a lookup list. A save reaches the service only when
' the record or its contact has changes, and those changes are accepted afterwards. The lookup is
' read from a local cache when not live and fetched from the service on a miss; archived rows are
' dropped unless requested.
Imports Tortenix.CoreV4
Imports Tortenix.IDataAccess
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Connector
Imports Tortenix.Manager.DataObject

Public Class NTD
    Inherits DashboardWCFClientBase(Of INTD)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("NTD", "EducationFinance"))
    End Function

    Public Function GetNTD(ByVal ID As Guid) As tblNTD
        Dim tblNTD = Client.GetNTD(ConnectionKey, ID)
        Return tblNTD
    End Function

    Public Sub UpdateNTD(ByVal UpdateContext As UpdateContext, ByVal tblNTD As tblNTD)
        ' Changes on the contact alone also trigger a save; with no changes, no service call is
        ' made.
        If tblNTD.HasChanges OrElse (tblNTD.tblContact IsNot Nothing AndAlso tblNTD.tblContact.HasChanges) Then
            Client.UpdateNTD(ConnectionKey, UpdateContext, tblNTD)
            ' Runs only after the service call returns, so if that call throws, the changes stay
            ' pending.
            tblNTD.AcceptAllChanges()
        End If
    End Sub

    ''' <summary>
    ''' Returns a message for the first failed rule, or an empty string when valid; organisations
    ''' need ContactName, individuals need a first or last name.
    ''' </summary>
    Public Function ValidateNTD(ByVal tblNTD As tblNTD) As String
        'Perform Business Rule Validation Here

        If tblNTD.tblContact.ContactName = "" AndAlso tblNTD.tblContact.Individual = False Then
            Return "Please enter the Non Trade Creditor's Name"
        Else
            If tblNTD.tblContact.LastName = "" AndAlso tblNTD.tblContact.FirstName = "" AndAlso tblNTD.tblContact.Individual = True Then
                Return "Please enter the Non Trade Creditor's Name"
            Else
                Return ""
            End If
        End If
    End Function

    Public Function NTDLookup(ByVal IncludeArchive As Boolean) As List(Of dtoNTDLookup)

        Dim objLookup As DataObjectLookupBase(Of dtoNTDLookup) = Nothing
        Dim coredata As LookupBase(Of dtoNTDLookup) = New LookupBase(Of dtoNTDLookup)(ConnectionKey)
        ' When live, the cache is skipped for reading and saving.
        If Not ConnectorSharedData.isTortenixLive Then
            objLookup = coredata.GetLookupCache("NTD")
        End If
        If objLookup Is Nothing Then
            objLookup = Client.NTDLK(ConnectionKey)
            If Not ConnectorSharedData.isTortenixLive Then
                coredata.SaveLookupCache(objLookup)
            End If
        End If

        If IncludeArchive = False Then
            objLookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.EQUAL, False)
        End If

        Return objLookup.GetFilteredLookupList()

    End Function

    Public Function CheckNTD(ByVal NTD As Guid) As tblNTD
        Dim IntegrationCheck = Client.CheckNTD(ConnectionKey, NTD)
        Return IntegrationCheck
    End Function

    ''' <summary>
    ''' Ignores the existing record and returns the new one unchanged.
    ''' </summary>
    Public Function MergeNTD(tblNTDExisting As tblNTD, tblNTDNew As tblNTD) As Object
        Return tblNTDNew
    End Function

End Class
