' Client for the register key service. It fetches, saves and transfers register keys, checks the
' two required text fields, and serves a filtered lookup list. The lookup is read from a local
' cache when Connector.ConnectorSharedData.isTortenixLive is False. When it is True, the lookup
' always comes from the service and nothing is cached.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports dlkr = Tortenix.Manager.DataObject.DataObjectLookupRowBase

Public Class RegisterKey
    Inherits DashboardWCFClientBase(Of IRegisterKey)

#Region " Construction / Destruction "

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

#End Region

#Region " Service Calls - Read "

    Protected Overrides Function GetEndPoint() As EndpointAddress

        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("RegisterKey", "Education"))

    End Function

    Public Function GetRegisterKey(RegisterKey As Guid) As tblRegisterKey

        Try

            Dim Result As tblRegisterKey = Me.Client.GetRegisterKey(ConnectionKey, RegisterKey)
            Return Result

        Catch ex As Exception
            ' Any failure is shown in a message box first. The bare Throw then rethrows the same
            ' exception with its stack trace, so callers still receive the error.
            MsgBox(ex.Message)
            Throw
        End Try

    End Function

#End Region

#Region " Service Calls - Write "

    Public Sub UpdateRegisterKey(UpdateContext As UpdateContext, tblRegisterKey As tblRegisterKey)

        ' No service call is made for an unchanged key. AcceptAllChanges follows the save, so a
        ' save that throws leaves the edits pending for a retry.
        If tblRegisterKey.HasChanges Then
            Me.Client.UpdateRegisterKey(Me.ConnectionKey, UpdateContext, tblRegisterKey)
            tblRegisterKey.AcceptAllChanges()
        End If

    End Sub


    Public Sub TransferRegisterKey(UpdateContext As UpdateContext, TransferFrom As Guid, TransferTo As Guid)

        ' Both Guids are passed straight to the service with no local check.
        Me.Client.TransferRegisterKey(Me.ConnectionKey, UpdateContext, TransferFrom, TransferTo)


    End Sub

    ''' <summary>
    ''' Returns the first failing message, checking description before colour, or an empty string
    ''' when both are filled. VB's = "" comparison also treats a Nothing string as empty.
    ''' </summary>
    Public Function ValidateRegisterKey(tblRegisterKey As tblRegisterKey) As String

        ' Validation?
        If tblRegisterKey.RegisterKeyDsc = "" Then
            Return "Please enter the register key description"
        End If

        If tblRegisterKey.Colour = "" Then
            Return "Please enter the register key's colour"
        End If

        Return ""

    End Function
#End Region

    ''' <summary>
    ''' Query to return all the data as a lookup
    ''' </summary>
    Public Function RegisterKeyLookup(IncludeArchive As Boolean) As List(Of dtoRegisterKeyLookup)

        Dim lk As Manager.DataObject.DataObjectLookupBase(Of dtoRegisterKeyLookup) = Nothing

        Dim L As New LookupBase(Of dtoRegisterKeyLookup)(ConnectionKey)
        ' In live mode this line is skipped, so lk stays Nothing and the service is queried below.
        If Connector.ConnectorSharedData.isTortenixLive = False Then lk = L.GetLookupCache("RegisterKey")

        If lk Is Nothing Then
            lk = Me.Client.RegisterKeyLK(Me.ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then L.SaveLookupCache(lk)
        End If

        If IncludeArchive = False Then
            ' Example: with IncludeArchive False, an Archive = False filter removes archived keys
            ' from the result. With True, no filter is added.
            lk.AddFilter("Archive", dlkr.FilterOperator.Equals, False)
        End If

        Dim Result = lk.GetFilteredLookupList

        Return Result

    End Function


End Class
