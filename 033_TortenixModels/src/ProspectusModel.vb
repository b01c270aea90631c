' Record-card model for a prospectus, keyed by its own Guid and owning a list of items; the
' overrides report its description, table name and key through the base type.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class ProspectusModel
    Inherits RecordCardBaseModel

    <DataMember()> Public Property Prospectus As Guid = Guid.NewGuid
    <DataMember()> Public Property ProspectusDsc As String = ""
    <DataMember()> Public Property ServiceType As Guid = Guid.Empty
    <DataMember()> Public Property Publish As Boolean = False

    ''' <summary>
    ''' New creates it, so AddProspectusItem can append without a null check.
    ''' </summary>
    <DataMember()> Public Property ProspectusItemModels As List(Of ProspectusItemModel)

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return ProspectusDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblProspectus"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Prospectus
        End Get
    End Property

    Public Sub New()
        Archive = False
        ProspectusItemModels = New List(Of ProspectusItemModel)
    End Sub

    ''' <summary>
    ''' Copies the current Prospectus key into the new item, so items made before that key changes
    ''' keep the old one.
    ''' </summary>
    Public Function AddProspectusItem() As ProspectusItemModel
        Dim model As New ProspectusItemModel
        model.Prospectus = Me.Prospectus
        ProspectusItemModels.Add(model)
        Return model
    End Function

End Class
