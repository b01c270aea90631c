' Connects the dashboard to the remote internal-billing service in the EducationFinance area.
' Billing records are read by export date with tracking started, edited, and sent back as a list,
' after which only the changed records accept their changes. The other calls pass straight
' through: stamping an export date, fetching an activity rate or a resource quantity, running a
' billing process with its many options, and reading billing lines. The lookup list comes from a
' local cache when not live, otherwise from the service, and is returned in reverse of its default
' sort order.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Public Class InternalBilling
    Inherits DashboardWCFClientBase(Of IDataAccess.IInternalBilling)

    Public Sub New(ByVal ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("InternalBilling", "EducationFinance"))
    End Function
    Public Function GetInternalBilling(ByVal ExportDate As Date?, ByVal OneRecordPerLine As Boolean) As List(Of DataObject.Models.tblInternalBilling)
        ' Each record starts tracking before the list is returned; UpdateInternalBilling later
        ' picks out those with HasChanges.
        Dim d As List(Of DataObject.Models.tblInternalBilling) = Client.GetInternalBilling(ConnectionKey, ExportDate, OneRecordPerLine).ToList()
        For Each O In d
            O.StartTrackingAll()
        Next
        Return d
    End Function

    Public Sub UpdateInternalBilling(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblInternalBillingList As List(Of DataObject.Models.tblInternalBilling))
        'Check Payload
        Dim UpdatePayload = tblInternalBillingList.Where(Function(O) O.HasChanges = True).ToList()
        ' As soon as one record has changes, the full list goes to the service together with a new
        ' empty school-billing list; with no changes, no call is made.
        If UpdatePayload.Count > 0 Then
            Dim tblSchoolBilling As New List(Of DataObject.Models.tblSchoolBilling)
            Client.UpdateInternalBilling(ConnectionKey, UpdateContext, tblInternalBillingList, tblSchoolBilling)
            'The UpdatePayload is only assigned the tblInternalBilling that have changes.
            UpdatePayload.AcceptAllChanges()
        End If

    End Sub

    ''' <summary>
    ''' No tracking or change check is involved here; the date is passed straight to the service.
    ''' </summary>
    Public Sub UpdateInternalBillingExportDate(ByVal ExportDate As Date)
        Client.UpdateInternalBillingExportDate(ConnectionKey, ExportDate)

    End Sub


    Public Function GetActivityRateFromSource(ByVal SourceID As Guid, ByVal SourceType As Integer) As Tortenix.DataObject.Models.tblActivityRate
        Return Client.GetActivityRateFromSource(ConnectionKey, SourceID, SourceType)
    End Function

    Public Function GetResourceQuantity(ByVal SourceID As Guid) As Short
        Return Client.GetResourceQuantity(ConnectionKey, SourceID)
    End Function

    Public Function ProcessInternalBilling(ByVal UpdateContext As DataObject.UpdateContext,
                                           ByVal SchoolID As Guid,
                                           ByVal IncludeTuition As Boolean,
                                           ByVal IncludeInstrumentHire As Boolean,
                                           ByVal BillingTitle As String,
                                           ByVal ProcessDate As DateTime,
                                           ByVal BillingType As Guid,
                                           ByVal BillingPeriodYear As Short,
                                           ByVal BillingPeriod As Guid,
                                           ByVal todate As DateTime,
                                           ByVal VATCode As Guid,
                                           ByVal UserID As Guid,
                                           ByVal StartAcademicYearMonth As Byte,
                                           ByVal PaymentPeriod As Byte,
                                            incTeacherNameonSchoolInvoices As Boolean) As Integer

        ' All fifteen arguments are forwarded in declaration order after the connection key, and
        ' the service's Integer result is returned unchanged; this wrapper does no checks of its
        ' own.
        Return Client.ProcessInternalBilling(ConnectionKey, UpdateContext, SchoolID, IncludeTuition,
                                      IncludeInstrumentHire, BillingTitle, ProcessDate, BillingType,
                                      BillingPeriodYear, BillingPeriod, todate, VATCode, UserID,
                                      StartAcademicYearMonth, PaymentPeriod, incTeacherNameonSchoolInvoices)

    End Function

    ''' <summary>
    ''' No return type is declared, so the list reaches callers typed as Object, and its lines have
    ''' no tracking started.
    ''' </summary>
    Public Function GetInternalBillingLines(ByVal InternalBillingID As Guid)
        Dim d As List(Of DataObject.Models.tblInternalBillingLine) = New List(Of DataObject.Models.tblInternalBillingLine)(Client.GetInternalBillingLines(ConnectionKey, InternalBillingID))

        Return d
    End Function

    Public Function InternalBillingLookup() As List(Of DataObject.dtoInternalBillingLookup)

        Dim LookupListObj As Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoInternalBillingLookup) = Nothing
        Dim Workings As New LookupBase(Of DataObject.dtoInternalBillingLookup)(ConnectionKey)

        ' When not live, the cached lookup is tried first; on a miss, and every time when live,
        ' the service is called, and a fresh result is saved to the cache only when not live.
        If Tortenix.Connector.ConnectorSharedData.isTortenixLive = False Then LookupListObj = Workings.GetLookupCache("InternalBilling")
        If LookupListObj Is Nothing Then
            LookupListObj = Client.InternalBillingLK(ConnectionKey)
            If Tortenix.Connector.ConnectorSharedData.isTortenixLive = False Then Workings.SaveLookupCache(LookupListObj)
        End If
        ' Sort followed by Reverse returns the rows in descending order of the items' default
        ' comparison; this lookup applies no archive filter.
        LookupListObj.LookupList.Sort()
        LookupListObj.LookupList.Reverse()
        Return LookupListObj.GetFilteredLookupList
    End Function

End Class
