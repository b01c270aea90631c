' Holds one release note row (ID, text, date) as a serializable list model, with defaults set
' after the base constructor.
Imports Tortenix.Xperios.Core

Public Class ReleaseNote_SelectLatestModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.New()
        Me.ReleaseNote = Guid.NewGuid
        Me.ReleaseNoteDsc = ""
        ' Date.Now stamps the local time at construction, so an unfilled instance carries its
        ' creation time rather than an empty date.
        Me.ReleaseNoteDate = Date.Now
    End Sub

    'ReleaseNote        uniqueid    [UniqueIdentifier] 
    'ReleaseNoteDsc     nvarchar    [NVarChar] 
    'ReleaseNoteDate    datetime    [DateTime] 
    '
    <Runtime.Serialization.DataMember()> _
    Public Property ReleaseNote() As Guid

    <Runtime.Serialization.DataMember()> _
    Public Property ReleaseNoteDsc() As String

    <Runtime.Serialization.DataMember()> _
    Public Property ReleaseNoteDate() As Date

End Class
