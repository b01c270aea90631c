' Serializable exam board lookup row with an ID, a board name captioned through DisplayName, and
' an archive flag.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoExamBoardLookup
    Inherits DataObjectLookupRowBase
    <DataMember> Public Overrides Property ID As Guid?
    <DataMember> <DisplayName("Exam Board Name")> Public Property ExamBoardName As String
    <DataMember> Public Property Archive As Boolean
End Class
