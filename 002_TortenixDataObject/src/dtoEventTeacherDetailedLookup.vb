' Serializable teacher row that adds Bio text to the name fields of dtoEventTeacherLookup.
' HasPhoto only flags a photo; no image data is carried.
Imports System.Runtime.Serialization

<DataContract, Serializable>
Public Class dtoEventTeacherDetailedLookup : Inherits Manager.DataObject.DataObjectLookupRowBase

#Region " Properties "

    <DataMember>
    Public Overrides Property ID As Guid?

    <DataMember>
    Public Property TeacherFirstName As String

    <DataMember>
    Public Property TeacherLastName As String

    <DataMember>
    Public Property Bio As String

    <DataMember>
    Public Property HasPhoto As Boolean

#End Region

End Class
