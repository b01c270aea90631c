' Client wrapper for the VatCode service at DashboardCloudService's "EducationFinance" endpoint.
' It reads and saves VAT code records and validates the description. It also builds a filtered
' lookup list, which outside live is read from and saved to a local lookup cache before filtering.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.IDataAccess
Imports Tortenix.Manager.Data
Imports Tortenix.Manager.DataObject
Imports Tortenix.Connector

Public Class VATCode

    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IVATCode)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("VatCode", "EducationFinance"))
    End Function

    Public Function GetVATCode(VATCode As Guid) As tblVATCode
        Dim VATCodeData As tblVATCode = Client.GetVATCode(ConnectionKey, VATCode)
        Return VATCodeData
    End Function

    Public Sub UpdateVATCode(UpdateContext As UpdateContext, tblVATCode As tblVATCode)

        If tblVATCode.HasChanges Then
            Call Client.UpdateVATCode(ConnectionKey, UpdateContext, tblVATCode)
            ' This runs only after a successful save, so a failed call leaves the changes pending.
            tblVATCode.AcceptAllChanges()
        End If

    End Sub

    Public Function GetVATCodeDsc(VATCode As Guid) As String
        ' Fetches the whole record through GetVATCode, in one service call, to return only its
        ' description.
        Return GetVATCode(VATCode).VATCodeDsc
    End Function

    Public Function ValidateVATCode(tblVATCode As tblVATCode) As String

        If tblVATCode.VATCodeDsc.Trim = "" Then
            Return "Please enter the VATCode description"
        End If

        Return ""

    End Function

    Public Function VatCodeLookup(IncludeArchive As Boolean, VatcodeDsc As String) As List(Of dtoVatCodeLookup)

        Const strTable As String = "VatCode"

        Dim VatCodes As DataObjectLookupBase(Of dtoVatCodeLookup) = Nothing

        Dim Lookup As New LookupBase(Of dtoVatCodeLookup)(ConnectionKey)
        ' The cache is read only outside live. A Nothing result falls back to VATCodeLK and,
        ' outside live, is saved back to the cache.
        If ConnectorSharedData.isTortenixLive = False Then VatCodes = CType(Lookup.GetLookupCache(strTable), DataObjectLookupBase(Of dtoVatCodeLookup))

        If VatCodes Is Nothing Then
            VatCodes = Client.VATCodeLK(ConnectionKey)
            If ConnectorSharedData.isTortenixLive = False Then Call Lookup.SaveLookupCache(VatCodes)
        End If

        If IncludeArchive = False Then Call VatCodes.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equals, False)
        ' In VB a Nothing string compares equal to "", so both skip this exact-match filter. For
        ' "Standard", only rows whose VATCodeDsc equals "Standard" remain.
        If VatcodeDsc <> "" Then Call VatCodes.AddFilter("VATCodeDsc", DataObjectLookupRowBase.FilterOperator.Equals, VatcodeDsc)

        Return VatCodes.GetFilteredLookupList

    End Function

End Class
