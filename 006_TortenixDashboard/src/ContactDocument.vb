' Client-side access to the contact document service through the IContactDocument proxy from
' DashboardWCFClientBase. Documents are listed by contact, their content is loaded on demand, and
' edits are sent back only when the change tracker reports them.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class ContactDocument
    Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.IContactDocument)
    Public Sub New(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("ContactDocument", "Dashboard"))
    End Function

    ''' <summary>
    ''' Fills ContactDocument on the object passed in and returns that same instance. The lookup
    ''' uses only ContactDocumentID.
    ''' </summary>
    Function GetContactDocument(ByVal tblContactDocument As DataObject.Models.tblContactDocument) As DataObject.Models.tblContactDocument

        ' Tracking is paused so that loading the content is not recorded as a user edit. Otherwise
        ' UpdateContactDocument would send the content straight back.
        tblContactDocument.StopTracking()
        tblContactDocument.ContactDocument = Client.GetContactDocument(Me.ConnectionKey, tblContactDocument.ContactDocumentID)
        ' Tracking resumes after the load, so only edits made from here on make HasChanges true.
        tblContactDocument.StartTrackingAll()
        Return tblContactDocument

    End Function


    Function GetContactDocumentList(ByVal ContactID As Guid) As Generic.List(Of DataObject.Models.tblContactDocument)
        ' The result is set by assigning to the function name, and the service list is copied into
        ' a new List.
        GetContactDocumentList = New Generic.List(Of DataObject.Models.tblContactDocument)(Client.GetContactDocumentList(Me.ConnectionKey, ContactID))
    End Function


    Sub UpdateContactDocument(ByVal UpdateContext As UpdateContext, ByVal tblContactDocument As DataObject.Models.tblContactDocument)
        If tblContactDocument.HasChanges = True Then
            Client.UpdateContactDocument(Me.ConnectionKey, UpdateContext, tblContactDocument)
            ' Changes are accepted after a successful update so that only later edits count.
            tblContactDocument.AcceptAllChanges()
        End If
    End Sub

End Class
