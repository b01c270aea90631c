' List model that carries a contact identifier and a contact name as serializable parameters.
#Region " Imports "

Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

#End Region

''' <summary>
''' Contact_SelectInvalidDiaryExport Model
''' </summary>
Public Class Contact_SelectInvalidDiaryExportModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.new()
        ' Each new instance gets its own random identifier rather than a shared default.
        ContactID = Guid.NewGuid()
        ContactName = ""
    End Sub

#Region " Parameters "

    <DataMember()> _
    Public Property ContactID() As Guid
    <DataMember()> _
    Public Property ContactName() As String

#End Region

End Class
