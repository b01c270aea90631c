Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

''' <summary>
''' Client for the contact publish profile service, resolved from the "ContactPublishProfile"
''' endpoint name.
''' </summary>
Public Class ContactPublishProfile
    Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.IContactPublishProfile)
    Public Sub New(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("ContactPublishProfile", "Dashboard"))
    End Function

    Function GetContactPublishProfile(ByVal ContactID As System.Guid?) As List(Of DataObject.Models.tblContactPublishProfile)
        Dim tblList As List(Of DataObject.Models.tblContactPublishProfile) = Nothing
        ' ContactID may be Nothing and is passed to the service as it is.
        tblList = New List(Of DataObject.Models.tblContactPublishProfile)(Client.GetContactPublishProfile(Me.ConnectionKey, ContactID)).ToList
        Return tblList
    End Function

    Sub UpdateContactPublishProfile(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal listContactPublishProfile As List(Of DataObject.Models.tblContactPublishProfile))
        ' Only profiles with tracked changes are sent, and the call is skipped when there are
        ' none. Changes are accepted after the call returns, so a failed call leaves them marked
        ' for resending.
        Dim liFinal = (From O In listContactPublishProfile Where O.HasChanges = True).ToList
        If liFinal.Count > 0 Then
            Client.UpdateContactPublishProfileList(Me.ConnectionKey, UpdateContext, liFinal)
            liFinal.AcceptAllChanges()
        End If
    End Sub

    Function GetContactPublishMethod(ByVal ContactID As System.Guid, ByVal DocumentKey As String) As DataObject.Models.tblContactPublishProfile
        Return Client.GetContactPublishMethod(Me.ConnectionKey, ContactID, DocumentKey)
    End Function

    ' RULES, for Publishing, the Following rules apply
    ' 1- Restrictions are checked first Against the Document Key  tblContactPublishProfile.PublishRestrict
    ' 2- If Nothing, The tblContactPublishProfile.PublishToAddress of ParameterSet.Params, is used to dictate the Publishing Method
    ' So therefore: PublishToAddress = 0 would be No Publishing, Set as Nothing (?)
    ' PublishToAddress > 0 Is a And'ed value against the publishing methods Address, Email, LiveAccess. These then decide on to what contact
    ' Should the parameterSet not include a tblContactPublishProfile, or a fonr reason PublishRestict <> -1 Then the result must be 0 = No Publishing Method Available?
    Function ResolveDefaultPublishMethod(ByVal ContactID As System.Guid, ByVal DocumentKey As String) As Integer
        ' Resolution happens in the service; this method only forwards the contact and document
        ' key.
        Return Client.ResolveDefaultPublishMethod(Me.ConnectionKey, ContactID, DocumentKey)
    End Function


End Class
