' Holds one teacher contract lookup row: the base class's nullable Guid ID, a description with a
' display caption, and an archive flag, all data members.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoTeacherContractLookup
    Inherits Manager.DataObject.DataObjectLookupRowBase

    <DataMember>
    Public Overrides Property ID As Nullable(Of Guid)
    <DataMember, DisplayName("Teacher Contract Description")>
    Public Property TeacherContractDsc As String
    <DataMember>
    Public Property Archive As Boolean

End Class
