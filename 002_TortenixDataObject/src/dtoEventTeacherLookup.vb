' Compact serializable teacher row with first name, last name and a HasPhoto flag. The detailed
' variant adds a Bio to these fields.
Imports System.Runtime.Serialization

<DataContract, Serializable>
Public Class dtoEventTeacherLookup : Inherits Manager.DataObject.DataObjectLookupRowBase

#Region " Properties "

    <DataMember>
    Public Overrides Property ID As Guid?

    <DataMember>
    Public Property TeacherFirstName As String

    <DataMember>
    Public Property TeacherLastName As String

    <DataMember>
    Public Property HasPhoto As Boolean

#End Region

End Class
