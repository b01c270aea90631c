' Client for relationship types. It loads one record with tracking started, validates its
' description, and saves the record back only when it has changes.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess

Public Class RelationshipType
    Inherits DashboardWCFClientBase(Of IRelationshipType)

#Region " Construction / Destruction "

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

#End Region

#Region " Service Endpointaddress "

    Protected Overrides Function GetEndPoint() As EndpointAddress

        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("RelationshipType", "Education"))

    End Function

#End Region

#Region " Service Calls "

    Public Function GetRelationshipType(RelationshipType As Guid) As tblRelationshipType

        Dim Result As tblRelationshipType = Nothing

        Result = Me.Client.GetRelationshipType(Me.ConnectionKey, RelationshipType)
        ' Tracking is started on the fetched record before it is handed to the caller, ahead of
        ' any edits.
        Result.StartTrackingAll

        Return Result

    End Function

    ''' <summary>
    ''' Returns the description message when RelationshipTypeDsc is empty or Nothing, otherwise an
    ''' empty string.
    ''' </summary>
    Public Function ValidateRelationshipType(tblRelationshipType As tblRelationshipType) As String

        ' Validation?
        If tblRelationshipType.RelationshipTypeDsc = "" Then
            Return "Please enter the relationship type description"
        End If

        Return ""

    End Function

    Public Sub UpdateRelationshipType(UpdateContext As UpdateContext,
                                       tblRelationshipType As tblRelationshipType)

        ' An unchanged record causes no service call. Changes are accepted only after the save
        ' returns, so a failed save keeps them pending.
        If tblRelationshipType.HasChanges Then

            Me.Client.UpdateRelationshipType(Me.ConnectionKey, UpdateContext, tblRelationshipType)
            tblRelationshipType.AcceptAllChanges()

        End If

    End Sub

#End Region

End Class
