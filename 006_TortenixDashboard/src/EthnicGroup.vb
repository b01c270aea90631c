Imports Tortenix.Manager.DataObject
Imports Tortenix.CoreV4
Imports Tortenix.IDataAccess
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Connector
Imports System.ServiceModel

''' <summary>
''' Wraps the ethnic group service on the "Education" endpoint group. Saves and lookups follow the
''' same pattern as Employee.
''' </summary>
Public Class EthnicGroup
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IEthnicGroup)

    Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("EthnicGroup", "Education"))
    End Function

    Public Function GetEthnicGroup(ByVal EthnicGroup As System.Guid) As tblEthnicGroup

        GetEthnicGroup = Client.GetEthnicGroup(ConnectionKey, EthnicGroup)

    End Function

    ''' <summary>
    ''' Nothing is sent when the record is unchanged. Changes are accepted only once the server call
    ''' has returned.
    ''' </summary>
    Public Sub UpdateEthnicGroup(ByVal UpdateContext As UpdateContext, ByVal tblEthnicGroup As tblEthnicGroup)

        If tblEthnicGroup.HasChanges Then

            Client.UpdateEthnicGroup(ConnectionKey, UpdateContext, tblEthnicGroup)

            tblEthnicGroup.AcceptAllChanges()

        End If

    End Sub
    ''' <summary>
    ''' The result is Nullable, so callers must test HasValue before using the ID.
    ''' </summary>
    Public Function GetEthnicGroupFromEMSCode(ByVal EMSCode As String) As System.Nullable(Of System.Guid)
        Return Client.GetEthnicGroupFromEMSCode(ConnectionKey, EMSCode)
    End Function
    Public Function ValidateEthnicGroup(ByVal tblEthnicGroup As tblEthnicGroup) As String

        ' No Trim is applied here, so only an exactly empty description is rejected.
        If tblEthnicGroup.EthnicGroupDsc = "" Then Return "Please enter the ethnic group description"
        Return ""

    End Function

    ''' <summary>
    ''' This is sent on every call with no change check, and both IDs go to the server as passed.
    ''' </summary>
    Public Sub TransferEthnicGroup(ByVal UpdateContext As UpdateContext, ByVal TransferFrom As System.Guid, ByVal TransferTo As System.Guid)

        Client.TransferEthnicGroup(ConnectionKey, UpdateContext, TransferFrom, TransferTo)

    End Sub
    ''' <summary>
    ''' The cache key is "EthnicGroup". The cache is read and written only when not live, and
    ''' archived rows are hidden unless IncludeArchive is True.
    ''' </summary>
    Public Function EthnicGroupLookup(ByVal IncludeArchive As Boolean) As List(Of dtoEthnicGroupLookup)

        Dim Lookup As DataObjectLookupBase(Of dtoEthnicGroupLookup) = Nothing
        Dim LookupBase As New LookupBase(Of dtoEthnicGroupLookup)(ConnectionKey)

        'If we are not live then get the lookup from the local cache instead of going to the server.
        If Not ConnectorSharedData.isTortenixLive Then
            Lookup = LookupBase.GetLookupCache("EthnicGroup")
        End If

        'If the lookup has not yet been obtained then get it from the server and store it (locally for QA).
        If Lookup Is Nothing Then
            Lookup = Client.EthnicGroupLK(ConnectionKey)
            If Not ConnectorSharedData.isTortenixLive Then
                LookupBase.SaveLookupCache(Lookup)
            End If
        End If

        'If we want to filter out archive filter the lookup.
        If IncludeArchive = False Then
            Lookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        End If

        'return the filtered lookup.
        Return Lookup.GetFilteredLookupList

    End Function

End Class
