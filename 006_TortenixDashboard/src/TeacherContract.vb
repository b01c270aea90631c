' Forwards teacher-contract reads, saves and a lookup list to a WCF service through the inherited
' Client, whose endpoint comes from a service name and area. Every call passes ConnectionKey. A
' save is sent only when the record reports changes, and local tracking is then reset. The lookup
' reads a local cache when ConnectorSharedData's live flag is off, falls back to the server on a
' miss, and filters out archived rows unless asked to keep them.
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Public Class TeacherContract
    Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.ITeacherContract)

#Region " Methods "
    Public Sub New(ByVal ConnectionKey As ConnectionContext)

        MyBase.New(ConnectionKey)

    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("TeacherContract", "Education"))
    End Function
    Public Function GetTeacherContract(ByVal TeacherContract As Guid, ByVal AcademicYear As Integer) As tblTeacherContract
        Return Client.GetTeacherContract(ConnectionKey, TeacherContract, AcademicYear)
    End Function

    ''' <summary>
    ''' When HasChanges is false, no service call is made. AcceptAllChanges after the call resets
    ''' tracking, so saving the same unchanged object again sends nothing.
    ''' </summary>
    Public Sub UpdateTeacherContract(ByVal UpdateContext As UpdateContext, ByVal tblTeacherContract As tblTeacherContract)

        If tblTeacherContract.HasChanges Then

            Client.UpdateTeacherContract(ConnectionKey, UpdateContext, tblTeacherContract)

            tblTeacherContract.AcceptAllChanges()

        End If

    End Sub

    Public Function ValidateTeacherContract(ByVal tblTeacherContract As tblTeacherContract) As String
        ' Returns the first problem found as a message, or an empty string when the record is
        ' valid. A description of only spaces fails, as does any allowance row still holding
        ' Guid.Empty.
        If tblTeacherContract.TeacherContractDsc.Trim = "" Then Return "Please enter the Teacher Contract description"
        For Each Allowance As tblTeacherContractYearAllowance In tblTeacherContract.tblTeacherContractYearAllowances
            If Allowance.Allowance = Guid.Empty Then
                Return "Please define all Allowances"
            End If
        Next
        Return ""
    End Function

    Public Function TeacherContractLookup(ByVal IncludeArchive As Boolean) As System.Collections.Generic.List(Of Tortenix.DataObject.dtoTeacherContractLookup)

        Dim LookupTable As Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoTeacherContractLookup) = Nothing
        Dim DOLookup As New CoreV4.LookupBase(Of DataObject.dtoTeacherContractLookup)(ConnectionKey)

        ' In live mode the cache is neither read nor written, so every call goes to the server.
        If Not Connector.ConnectorSharedData.isTortenixLive Then
            'LoadCache
            LookupTable = DOLookup.GetLookupCache("TeacherContract")

        End If

        If LookupTable Is Nothing Then
            'GetFromServer
            LookupTable = Client.TeacherContractLK(ConnectionKey)

            If Not Connector.ConnectorSharedData.isTortenixLive Then
                'SaveCache
                DOLookup.SaveLookupCache(LookupTable)

            End If

        End If


        If Not IncludeArchive Then LookupTable.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.eEquals, False)

        Return LookupTable.GetFilteredLookupList

    End Function

#End Region

End Class
