Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class TortenixFormModel
    Inherits RecordCardBaseModel

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.TortenixFormDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblTortenixForm"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.TortenixForm
        End Get
    End Property

    ''' <summary>
    ''' Each new form gets a fresh ID, which RecordUniqueID returns. Strings start empty rather
    ''' than Nothing.
    ''' </summary>
    Public Sub New()
        Me.TortenixForm = Guid.NewGuid()
        Me.TortenixFormDsc = ""
        Me.TortenixFormCSS = ""
        Me.TortenixFormCSS_Modified = False
        Me.TortenixFormCSS_Read = False
        Me.TortenixFormCSS_Reading = False
        Me.Archive = False
        Me.TortenixFormItemModels = New List(Of TortenixFormItemModel)
    End Sub

    ''' <summary>
    ''' Stamps the new item with this form's ID before adding it. Items already in the list keep
    ''' the ID they were given if TortenixForm changes later.
    ''' </summary>
    Public Function AddTortenixFormItem() As TortenixFormItemModel
        Dim model As New TortenixFormItemModel
        model.TortenixForm = Me.TortenixForm
        Me.TortenixFormItemModels.Add(model)
        Return model
    End Function

    <DataMember()>
    Public Property TortenixForm As Guid
    <DataMember()>
    Public Property TortenixFormDsc As String
    <DataMember()>
    Public Property TortenixFormCSS As String
    <DataMember()>
    Public Property TortenixFormCSS_Modified As Boolean
    <DataMember()>
    Public Property TortenixFormCSS_Read As Boolean
    <DataMember()>
    Public Property TortenixFormCSS_Reading As Boolean

    ''' <summary>
    ''' Created empty by the constructor, and AddTortenixFormItem appends to it.
    ''' </summary>
    <DataMember()>
    Public Property TortenixFormItemModels As List(Of TortenixFormItemModel)

End Class
