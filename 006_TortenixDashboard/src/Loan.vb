' Wraps the loan service for the dashboard: fetches a loan by key, saves edits, reads its
' description, checks that the description is filled in and builds a lookup list. Calls go through
' the Client proxy with the ConnectionKey from the base class, at the address GetEndPoint gives
' for "Loan" under "EducationFinance". The lookup reads or fills a local cache depending on the
' live flag, and then it can hide archived rows.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

Public Class Loan
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.ILoan)

    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("Loan", "EducationFinance"))
    End Function
    Public Function GetLoan(Loan As Guid) As tblLoan
        Return Client.GetLoan(ConnectionKey, Loan)
    End Function

    ''' <summary>
    ''' Calls the service only when the loan reports changes, then clears its change tracking, so a
    ''' second call with no new edits does nothing.
    ''' </summary>
    Public Sub UpdateLoan(UpdateContext As UpdateContext, tblLoan As tblLoan)
        If tblLoan.HasChanges Then
            Client.UpdateLoan(ConnectionKey, UpdateContext, tblLoan)

            tblLoan.AcceptAllChanges()
        End If
    End Sub

    ''' <summary>
    ''' Fetches the whole record from the service just to return one field.
    ''' </summary>
    Public Function GetLoanDsc(Loan As Guid) As String
        Return GetLoan(Loan).LoanDsc
    End Function

    Public Function ValidateLoan(tblLoan As tblLoan) As String
        ' The description is compared without trimming, so only an exactly empty string fails
        ' here.
        If tblLoan.LoanDsc = "" Then Return "Please enter the Loan description"

        Return ""
    End Function

    Public Function LoanLookup(IncludeArchive As Boolean) As List(Of dtoLoanLookup)

        Dim lk As DataObjectLookupBase(Of dtoLoanLookup) = Nothing

        Dim LoanLookupCache As New LookupBase(Of dtoLoanLookup)(ConnectionKey)
        ' The cache is used only when isTortenixLive is False. A miss fetches from the service
        ' and saves the list, and live sessions always fetch.
        If Not Connector.ConnectorSharedData.isTortenixLive Then
            lk = LoanLookupCache.GetLookupCache("Loan")
        End If
        If lk Is Nothing Then
            lk = Me.Client.LoanLK(ConnectionKey)
            If Not Connector.ConnectorSharedData.isTortenixLive Then LoanLookupCache.SaveLookupCache(lk)
        End If
        ' The Archive filter is added after any save to the cache, so the list is saved before
        ' this filter is set.
        If Not IncludeArchive Then
            lk.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.UserDefined, False)
        End If
        Return lk.GetFilteredLookupList
    End Function

End Class
